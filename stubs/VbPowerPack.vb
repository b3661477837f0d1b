' Stand-in for the VbPowerPack library (TaskPane and TaskFrame), built on Windows Forms.
' It has only the members that this program calls. A TaskPane stacks its TaskFrames from
' top to bottom. Each frame sits under a caption bar, and a click on the bar collapses
' or expands that frame.

Namespace Global.VbPowerPack

    Public Enum TaskFrameCornerStyle
        Square
    End Enum

    Public Enum BlendStyle
        Horizontal
    End Enum

    ' The two colours of a caption's gradient. The only style is Horizontal, so the style is not kept.
    Public Class BlendFill
        Private ReadOnly m_startColor As Color
        Private ReadOnly m_endColor As Color

        Public Sub New(ByVal style As BlendStyle, ByVal startColor As Color, ByVal endColor As Color)
            m_startColor = startColor
            m_endColor = endColor
        End Sub

        Public ReadOnly Property StartColor As Color
            Get
                Return m_startColor
            End Get
        End Property

        Public ReadOnly Property EndColor As Color
            Get
                Return m_endColor
            End Get
        End Property
    End Class

    ' Places its frames in the order they were added. Each caption is Padding pixels below the
    ' frame above it, and each frame is directly under its caption. A frame is as wide as the
    ' pane minus Padding on each side.
    Public Class TaskPane
        Inherits Panel

        Private ReadOnly m_frames As New System.Collections.Generic.List(Of TaskFrame)
        Private m_padding As Integer = 8

        Public Property CornerStyle As TaskFrameCornerStyle

        ' An Integer, unlike Control.Padding: the space around and between the frames.
        Public Shadows Property Padding As Integer
            Get
                Return m_padding
            End Get
            Set(ByVal value As Integer)
                m_padding = value
                PerformLayout()
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim frame As TaskFrame = TryCast(e.Control, TaskFrame)
            If frame IsNot Nothing AndAlso Not m_frames.Contains(frame) Then
                m_frames.Add(frame)
                Me.Controls.Add(frame.Caption)
                PerformLayout()
            End If
        End Sub

        Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
            MyBase.OnControlRemoved(e)
            Dim frame As TaskFrame = TryCast(e.Control, TaskFrame)
            If frame IsNot Nothing AndAlso m_frames.Remove(frame) Then
                Me.Controls.Remove(frame.Caption)
                PerformLayout()
            End If
        End Sub

        ' Arranges again after the base layout, which may have shown or hidden the scroll bar.
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            ArrangeFrames()
            MyBase.OnLayout(e)
            ArrangeFrames()
        End Sub

        Private Sub ArrangeFrames()
            Dim x As Integer = m_padding + AutoScrollPosition.X
            Dim y As Integer = m_padding + AutoScrollPosition.Y
            ' ClientSize leaves out the scroll bar on .NET, and DisplayRectangle does so on Mono.
            Dim inner As Integer = Math.Min(ClientSize.Width, DisplayRectangle.Width)
            Dim width As Integer = Math.Max(0, inner - 2 * m_padding)
            For Each frame As TaskFrame In m_frames
                frame.Caption.SetBounds(x, y, width, TaskFrame.CaptionHeight)
                y += TaskFrame.CaptionHeight
                If frame.IsExpanded Then
                    frame.SetBounds(x, y, width, frame.Height)
                    y += frame.Height
                End If
                y += m_padding
            Next
            ' Scroll over exactly the stacked frames, so collapsing frames shrinks the scroll range.
            Dim extent As New Size(0, y - AutoScrollPosition.Y)
            If m_frames.Count > 0 AndAlso AutoScrollMinSize <> extent Then AutoScrollMinSize = extent
        End Sub
    End Class

    ' The frame's own bounds are its content area. Its caption bar is a separate control,
    ' which the TaskPane places above the frame.
    Public Class TaskFrame
        Inherits Panel

        Friend Const CaptionHeight As Integer = 21

        Private ReadOnly m_caption As CaptionBar
        Private m_blend As BlendFill
        Private m_highlightColor As Color = SystemColors.ActiveCaption
        Private m_expanded As Boolean = True

        Public Sub New()
            m_caption = New CaptionBar(Me)
        End Sub

        Public Property CaptionBlend As BlendFill
            Get
                Return m_blend
            End Get
            Set(ByVal value As BlendFill)
                m_blend = value
                m_caption.Invalidate()
            End Set
        End Property

        ' The colour of the caption text while the mouse is over the caption.
        Public Property CaptionHighlightColor As Color
            Get
                Return m_highlightColor
            End Get
            Set(ByVal value As Color)
                m_highlightColor = value
                m_caption.Invalidate()
            End Set
        End Property

        Public Property IsExpanded As Boolean
            Get
                Return m_expanded
            End Get
            Set(ByVal value As Boolean)
                If value = m_expanded Then Return
                m_expanded = value
                Visible = value
                m_caption.Invalidate()
                If Parent IsNot Nothing Then Parent.PerformLayout()
            End Set
        End Property

        Friend ReadOnly Property Caption As Control
            Get
                Return m_caption
            End Get
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            m_caption.Invalidate()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            m_caption.Invalidate()
        End Sub

        Protected Overrides Sub OnForeColorChanged(ByVal e As EventArgs)
            MyBase.OnForeColorChanged(e)
            m_caption.Invalidate()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_caption.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ' Draws the frame's Text on the CaptionBlend gradient, with an arrow that shows the
        ' state. A click toggles IsExpanded.
        Private Class CaptionBar
            Inherits Control

            Private ReadOnly m_frame As TaskFrame
            Private m_hot As Boolean

            Public Sub New(ByVal frame As TaskFrame)
                m_frame = frame
                SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                         ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
                Cursor = Cursors.Hand
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                Dim bounds As Rectangle = ClientRectangle
                If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return
                Dim blend As BlendFill = m_frame.CaptionBlend
                If blend Is Nothing Then
                    e.Graphics.Clear(SystemColors.InactiveCaption)
                Else
                    Using brush As New System.Drawing.Drawing2D.LinearGradientBrush(bounds, blend.StartColor, blend.EndColor,
                                                                                    System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
                        e.Graphics.FillRectangle(brush, bounds)
                    End Using
                End If

                Dim textColor As Color = If(m_hot, m_frame.CaptionHighlightColor, m_frame.ForeColor)
                Dim textBounds As New Rectangle(6, 0, Math.Max(0, bounds.Width - 26), bounds.Height)
                TextRenderer.DrawText(e.Graphics, m_frame.Text, m_frame.Font, textBounds, textColor,
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or
                                      TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)

                ' An up arrow while expanded (a click collapses), a down arrow while collapsed.
                Dim cx As Integer = bounds.Width - 11
                Dim cy As Integer = bounds.Height \ 2
                Dim arrow As Point()
                If m_frame.IsExpanded Then
                    arrow = {New Point(cx - 4, cy + 2), New Point(cx + 4, cy + 2), New Point(cx, cy - 2)}
                Else
                    arrow = {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)}
                End If
                Using brush As New SolidBrush(textColor)
                    e.Graphics.FillPolygon(brush, arrow)
                End Using
            End Sub

            Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
                MyBase.OnMouseClick(e)
                If e.Button = MouseButtons.Left Then m_frame.IsExpanded = Not m_frame.IsExpanded
            End Sub

            Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
                MyBase.OnMouseEnter(e)
                m_hot = True
                Invalidate()
            End Sub

            Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
                MyBase.OnMouseLeave(e)
                m_hot = False
                Invalidate()
            End Sub
        End Class
    End Class

End Namespace
