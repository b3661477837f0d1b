' Stand-in for DevExpress.Utils (ToolTipController), built on Windows Forms.
' It has only the members that this program calls. The controller is a plain ToolTip. Its
' other settings are only kept, except that the style's colours are used; a hint always shows
' above and to the right of its point, the side that both forms set (TopRight).
Imports System.ComponentModel

Namespace Global.DevExpress.Utils

    Public Class ToolTipController
        Inherits ToolTip

        Private m_style As ViewStyle
        Private m_hintOwner As Control
        ' Pixels between the pointer and the hint.
        Private Const HintGap As Integer = 8

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Public Property ImageIndex As Integer
        Public Property ImageList As ImageList
        Public Property RoundRadius As Integer
        Public Property ShowBeak As Boolean
        Public Property ToolTipLocation As Global.DevExpress.Utils.ToolTipLocation
        Public Property UseWindowStyle As Boolean

        Public Property Style As ViewStyle
            Get
                Return m_style
            End Get
            Set(ByVal value As ViewStyle)
                m_style = value
                If value IsNot Nothing Then
                    BackColor = value.BackColor
                    ForeColor = value.ForeColor
                End If
            End Set
        End Property

        ' Shows text beside a screen point, above it and to its right (ToolTipLocation TopRight), never
        ' under it, so that the pointer stays over what asked for the hint; not above the screen's top. It is
        ' shown over the active form, or over the first open form when no form is active.
        Public Sub ShowHint(ByVal text As String, ByVal screenPoint As Point)
            Dim owner As Control = Form.ActiveForm
            If owner Is Nothing AndAlso Application.OpenForms.Count > 0 Then owner = Application.OpenForms(0)
            If owner Is Nothing Then Return
            HideHint()
            m_hintOwner = owner
            ' A ToolTip sizes itself to its text in the default font, with a margin of 4 x 3.
            Dim height As Integer = TextRenderer.MeasureText(text, Control.DefaultFont).Height + 3
            Dim corner As New Point(screenPoint.X + HintGap,
                                    Math.Max(Screen.FromPoint(screenPoint).WorkingArea.Top, screenPoint.Y - HintGap - height))
            Show(text, owner, owner.PointToClient(corner))
        End Sub

        ' Hides the text that ShowHint showed.
        Public Sub HideHint()
            If m_hintOwner Is Nothing Then Return
            Hide(m_hintOwner)
            m_hintOwner = Nothing
        End Sub
    End Class

    ' Of the values the constructor takes, only the font and the colours are kept.
    Public Class ViewStyle
        Private ReadOnly m_font As Font
        Private ReadOnly m_backColor As Color
        Private ReadOnly m_foreColor As Color

        Public Sub New(ByVal name As String, ByVal parentName As String, ByVal font As Font, ByVal text As String,
                       ByVal options As StyleOptions, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal flag3 As Boolean,
                       ByVal horzAlignment As HorzAlignment, ByVal vertAlignment As VertAlignment, ByVal image As Image,
                       ByVal backColor As Color, ByVal foreColor As Color)
            m_font = font
            m_backColor = backColor
            m_foreColor = foreColor
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return m_font
            End Get
        End Property

        Public ReadOnly Property BackColor As Color
            Get
                Return m_backColor
            End Get
        End Property

        Public ReadOnly Property ForeColor As Color
            Get
                Return m_foreColor
            End Get
        End Property
    End Class

    ' A set of bit flags. The designer stores it as a number, so no flag needs its own name here.
    <Flags()>
    Public Enum StyleOptions
        None = 0
    End Enum

    Public Enum HorzAlignment
        Near
    End Enum

    Public Enum VertAlignment
        Top
    End Enum

    ' The designer also stores a location as a number (5), which is kept as it is.
    Public Enum ToolTipLocation
        TopRight
    End Enum

End Namespace
