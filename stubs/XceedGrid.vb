' Stand-in for the Xceed Grid component (Xceed.Grid), built on Windows Forms.
' It has only the members that this program calls: a painted grid of a header text row,
' a row of column titles and rows of cells that raise mouse and key events.
Imports System.Collections.Generic
Imports Xceed.Grid.Collections

Namespace Global.Xceed.Grid

    Public Enum HorizontalAlignment
        Left
        Center
        Right
    End Enum

    Public Enum VerticalAlignment
        Top
        Center
        Bottom
    End Enum

    ' Keeps the key that the program assigns. No key is checked or created.
    Public NotInheritable Class Licenser
        Public Shared Property LicenseKey As String
    End Class

    ' Base of every grid part. A property change repaints the grid that holds the part.
    Public Class GridElement
        Friend Grid As GridControl
        Private m_visible As Boolean = True
        Public Property Tag As Object

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set
                m_visible = Value : Changed()
            End Set
        End Property

        Protected Sub Changed()
            If Grid IsNot Nothing Then Grid.RequestPaint()
        End Sub
    End Class

    ' Unset colours and font give the grid's background, black and the grid's font.
    Public Class VisualGridElement
        Inherits GridElement
        Private m_back, m_fore As Color
        Private m_font As Font
        Private m_image As Image
        Private m_imageAlign As ContentAlignment = ContentAlignment.MiddleCenter
        Private m_hAlign As HorizontalAlignment = HorizontalAlignment.Left
        Private m_vAlign As VerticalAlignment = VerticalAlignment.Center

        Public Property BackColor As Color
            Get
                Return If(Not m_back.IsEmpty, m_back, If(Grid Is Nothing, Color.White, Grid.BackColor))
            End Get
            Set
                m_back = Value : Changed()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(m_fore.IsEmpty, Color.Black, m_fore)
            End Get
            Set
                m_fore = Value : Changed()
            End Set
        End Property

        Public Sub ResetForeColor()
            ForeColor = Color.Empty
        End Sub

        Public Property Font As Font
            Get
                Return If(m_font, If(Grid Is Nothing, Control.DefaultFont, Grid.Font))
            End Get
            Set
                m_font = Value : Changed()
            End Set
        End Property

        Public Property BackgroundImage As Image
            Get
                Return m_image
            End Get
            Set
                m_image = Value : Changed()
            End Set
        End Property

        Public Property BackgroundImageAlignment As ContentAlignment
            Get
                Return m_imageAlign
            End Get
            Set
                m_imageAlign = Value : Changed()
            End Set
        End Property

        Public Property HorizontalAlignment As HorizontalAlignment
            Get
                Return m_hAlign
            End Get
            Set
                m_hAlign = Value : Changed()
            End Set
        End Property

        Public Property VerticalAlignment As VerticalAlignment
            Get
                Return m_vAlign
            End Get
            Set
                m_vAlign = Value : Changed()
            End Set
        End Property

        ' Fills the box, places the background image, then draws the text.
        Friend Sub PaintBox(g As Graphics, r As Rectangle, text As String)
            Using b As New SolidBrush(BackColor)
                g.FillRectangle(b, r)
            End Using
            If m_image IsNot Nothing Then
                Dim a As Integer = m_imageAlign, x As Integer = r.X, y As Integer = r.Y
                If (a And &H222) <> 0 Then x += (r.Width - m_image.Width) \ 2
                If (a And &H444) <> 0 Then x = r.Right - m_image.Width
                If (a And &H70) <> 0 Then y += (r.Height - m_image.Height) \ 2
                If (a And &H700) <> 0 Then y = r.Bottom - m_image.Height
                g.DrawImage(m_image, x, y, m_image.Width, m_image.Height)
            End If
            If String.IsNullOrEmpty(text) Then Return
            Using sf As New StringFormat(StringFormatFlags.NoWrap), b As New SolidBrush(ForeColor)
                sf.Alignment = CType(m_hAlign, StringAlignment)
                sf.LineAlignment = CType(m_vAlign, StringAlignment)
                g.DrawString(text, Font, b, RectangleF.Inflate(r, -2, -1), sf)
            End Using
        End Sub
    End Class

    Public Class Row
        Inherits VisualGridElement
        Private m_height As Integer = 20
        ''' <summary>
        ''' Both flags are only stored and nothing in this stub reads them: a click makes any cell
        ''' the current one. In Xceed Grid they decide whether a row can be selected or made
        ''' current.
        ''' </summary>
        Public Property CanBeSelected As Boolean = True
        Public Property CanBeCurrent As Boolean = True

        Public Property Height As Integer
            Get
                Return m_height
            End Get
            Set
                m_height = Value : Changed()
            End Set
        End Property
    End Class

    ' A row that shows one text across the grid.
    Public Class TextRow
        Inherits Row
        Private m_text As String = ""

        Public Sub New()
            Height = 22
        End Sub

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set
                m_text = Value : Changed()
            End Set
        End Property
    End Class

    ' A row that shows the titles of the visible columns.
    Public Class ColumnManagerRow
        Inherits Row

        Public Sub New()
            Height = 18
            BackColor = SystemColors.Control
        End Sub
    End Class

    Public Class CellRow
        Inherits Row
        Public ReadOnly Property Cells As New CellList

        Public Sub EndEdit()
            Changed()
        End Sub
    End Class

    Public Class DataRow
        Inherits CellRow
    End Class

    ' Each event is raised with the cell itself as sender.
    Public Class Cell
        Inherits VisualGridElement
        Private m_value As Object
        Public Event MouseDown(sender As Object, e As MouseEventArgs)
        Public Event MouseEnter(sender As Object, e As EventArgs)
        Public Event MouseLeave(sender As Object, e As EventArgs)
        Public Event KeyPress(sender As Object, e As KeyPressEventArgs)

        Public Property Value As Object
            Get
                Return m_value
            End Get
            Set
                m_value = Value : Changed()
            End Set
        End Property

        Friend Sub RaiseMouseDown(e As MouseEventArgs)
            RaiseEvent MouseDown(Me, e)
        End Sub

        Friend Sub RaiseMouseEnter()
            RaiseEvent MouseEnter(Me, EventArgs.Empty)
        End Sub

        Friend Sub RaiseMouseLeave()
            RaiseEvent MouseLeave(Me, EventArgs.Empty)
        End Sub

        Friend Sub RaiseKeyPress(e As KeyPressEventArgs)
            RaiseEvent KeyPress(Me, e)
        End Sub
    End Class

    ' ForeColor is the colour of the title. New cells take the column's HorizontalAlignment.
    Public Class Column
        Inherits VisualGridElement
        Friend ReadOnly FieldName As String
        Private m_title As String
        Private m_minWidth, m_maxWidth As Integer
        ''' <summary>
        ''' Only stored: this stub never sorts or groups rows. In Xceed Grid, clicking a column
        ''' title sorts the rows, and columns can be dragged to group them.
        ''' </summary>
        Public Property CanBeSorted As Boolean = True
        Public Property CanBeGrouped As Boolean = True

        Public Sub New(fieldName As String)
            Me.FieldName = fieldName
            m_title = fieldName
        End Sub

        Public Property Title As String
            Get
                Return m_title
            End Get
            Set
                m_title = Value : Changed()
            End Set
        End Property

        Public Property MinWidth As Integer
            Get
                Return m_minWidth
            End Get
            Set
                m_minWidth = Value : Changed()
            End Set
        End Property

        Public Property MaxWidth As Integer
            Get
                Return m_maxWidth
            End Get
            Set
                m_maxWidth = Value : Changed()
            End Set
        End Property

        ' 60 pixels, kept within MinWidth and MaxWidth where they are set.
        Friend Function Width() As Integer
            Return Math.Min(Math.Max(60, m_minWidth), If(m_maxWidth > 0, m_maxWidth, Integer.MaxValue))
        End Function
    End Class

    ' The strip left of the rows; 12 pixels wide while visible.
    Public Class RowSelectorPane
        Inherits GridElement
    End Class

    ' Paints the header rows, then the data rows. The cell last clicked gets the key presses.
    Public Class GridControl
        Inherits Control
        Private m_border As BorderStyle = BorderStyle.FixedSingle
        Private m_init As Integer
        Private m_hover, m_current As Cell
        Public ReadOnly Property FixedHeaderRows As New RowList
        Public ReadOnly Property Columns As New ColumnList
        Public ReadOnly Property DataRows As New DataRowList
        Public ReadOnly Property RowSelectorPane As New RowSelectorPane
        ''' <summary>
        ''' Only stored: this stub has no cell editing, so it behaves the same whatever this holds.
        ''' Key presses still reach the current cell's KeyPress event. In Xceed Grid, cells can be
        ''' edited unless ReadOnly is set.
        ''' </summary>
        Public Property [ReadOnly] As Boolean
        Public Property Title As String = ""

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                     ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            FixedHeaderRows.Grid = Me
            Columns.Grid = Me
            DataRows.Grid = Me
            RowSelectorPane.Grid = Me
        End Sub

        Public Property BorderStyle As BorderStyle
            Get
                Return m_border
            End Get
            Set
                m_border = Value : RequestPaint()
            End Set
        End Property

        Public Sub BeginInit()
            m_init += 1
        End Sub

        Public Sub EndInit()
            m_init = Math.Max(0, m_init - 1)
            RequestPaint()
        End Sub

        Friend Sub RequestPaint()
            If m_init = 0 Then Invalidate()
        End Sub

        Friend Sub ForgetCells()
            m_hover = Nothing
            m_current = Nothing
        End Sub

        ' Left edge of each visible column, by column index.
        Private Function ColumnLefts() As Dictionary(Of Integer, Integer)
            Dim lefts As New Dictionary(Of Integer, Integer)
            Dim x As Integer = If(RowSelectorPane.Visible, 12, 0)
            For i As Integer = 0 To Columns.Count - 1
                If Columns(i).Visible Then lefts(i) = x : x += Columns(i).Width()
            Next
            Return lefts
        End Function

        ' Every visible cell of the visible data rows, with its bounds.
        Private Function CellBounds() As List(Of KeyValuePair(Of Cell, Rectangle))
            Dim list As New List(Of KeyValuePair(Of Cell, Rectangle))
            Dim y As Integer = 0
            For i As Integer = 0 To FixedHeaderRows.Count - 1
                If FixedHeaderRows(i).Visible Then y += FixedHeaderRows(i).Height
            Next
            For r As Integer = 0 To DataRows.Count - 1
                Dim row As DataRow = DataRows(r)
                If Not row.Visible Then Continue For
                For Each c In ColumnLefts()
                    If c.Key < row.Cells.Count AndAlso row.Cells(c.Key).Visible Then
                        Dim bounds As New Rectangle(c.Value, y, Columns(c.Key).Width(), row.Height)
                        list.Add(New KeyValuePair(Of Cell, Rectangle)(row.Cells(c.Key), bounds))
                    End If
                Next
                y += row.Height
            Next
            Return list
        End Function

        Private Function HitTest(p As Point) As KeyValuePair(Of Cell, Rectangle)
            For Each c In CellBounds()
                If c.Value.Contains(p) Then Return c
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim y As Integer = 0
            For i As Integer = 0 To FixedHeaderRows.Count - 1
                Dim row As Row = FixedHeaderRows(i)
                If Not row.Visible Then Continue For
                If TypeOf row Is TextRow Then
                    row.PaintBox(g, New Rectangle(0, y, ClientSize.Width, row.Height), DirectCast(row, TextRow).Text)
                ElseIf TypeOf row Is ColumnManagerRow Then
                    Using bold As New Font(Font, FontStyle.Bold), back As New SolidBrush(row.BackColor),
                          sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        For Each c In ColumnLefts()
                            Dim r As New Rectangle(c.Value, y, Columns(c.Key).Width(), row.Height)
                            g.FillRectangle(back, r)
                            g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                            Using fore As New SolidBrush(Columns(c.Key).ForeColor)
                                g.DrawString(Columns(c.Key).Title, bold, fore, r, sf)
                            End Using
                        Next
                    End Using
                End If
                y += row.Height
            Next
            If RowSelectorPane.Visible Then g.FillRectangle(SystemBrushes.Control, 0, y, 12, ClientSize.Height)
            For Each c In CellBounds()
                c.Key.PaintBox(g, c.Value, Convert.ToString(c.Key.Value))
                g.DrawRectangle(Pens.Gainsboro, c.Value.X, c.Value.Y, c.Value.Width - 1, c.Value.Height - 1)
            Next
            If m_border <> BorderStyle.None Then
                g.DrawRectangle(SystemPens.ControlDarkDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End If
            MyBase.OnPaint(e)
        End Sub

        ' Raises MouseLeave on the cell left and MouseEnter on the cell entered.
        Private Sub Hover(hit As Cell)
            If hit Is m_hover Then Return
            Dim old As Cell = m_hover
            m_hover = hit
            If old IsNot Nothing Then old.RaiseMouseLeave()
            If hit IsNot Nothing Then hit.RaiseMouseEnter()
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Hover(HitTest(e.Location).Key)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            Hover(Nothing)
        End Sub

        ' The cell gets the button and the position within the cell.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus Then Focus()
            Dim hit As KeyValuePair(Of Cell, Rectangle) = HitTest(e.Location)
            If hit.Key Is Nothing Then Return
            m_current = hit.Key
            hit.Key.RaiseMouseDown(New MouseEventArgs(e.Button, e.Clicks, e.X - hit.Value.X, e.Y - hit.Value.Y, e.Delta))
            ' Mono drops this grid's leave while the dialog that the click may open is up: hover from where the pointer is now.
            Hover(HitTest(PointToClient(Cursor.Position)).Key)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If m_current IsNot Nothing Then m_current.RaiseKeyPress(e)
        End Sub
    End Class

End Namespace

Namespace Global.Xceed.Grid.Collections

    Public Class GridList(Of T As GridElement)
        Friend Grid As GridControl
        Protected ReadOnly Items As New List(Of T)

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return Items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Protected Sub Append(item As T)
            item.Grid = Grid
            Items.Add(item)
            If Grid IsNot Nothing Then Grid.RequestPaint()
        End Sub
    End Class

    Public Class RowList
        Inherits GridList(Of Row)

        Public Sub Add(row As Row)
            Append(row)
        End Sub
    End Class

    Public Class ColumnList
        Inherits GridList(Of Column)

        Public Sub Add(column As Column)
            Append(column)
        End Sub

        Default Public Overloads ReadOnly Property Item(fieldName As String) As Column
            Get
                Return Items.Find(Function(c) c.FieldName = fieldName)
            End Get
        End Property
    End Class

    ' AddNew makes a row with one cell for each column.
    Public Class DataRowList
        Inherits GridList(Of DataRow)

        ''' <summary>
        ''' The new row is appended and painted at once, and EndEdit only repaints. In Xceed Grid, a
        ''' row from AddNew is in edit mode and joins the grid only when EndEdit commits it.
        ''' </summary>
        Public Function AddNew() As DataRow
            Dim row As New DataRow
            row.Cells.Grid = Grid
            For i As Integer = 0 To Grid.Columns.Count - 1
                row.Cells.Add(New Cell With {.HorizontalAlignment = Grid.Columns(i).HorizontalAlignment})
            Next
            Append(row)
            Return row
        End Function

        Public Sub Clear()
            Items.Clear()
            Grid.ForgetCells()
            Grid.RequestPaint()
        End Sub
    End Class

    Public Class CellList
        Inherits GridList(Of Cell)

        Friend Sub Add(cell As Cell)
            Append(cell)
        End Sub
    End Class

End Namespace
