' Builds nine month calendar grids, fills them with consecutive months and chooses how many to
' show from the window size. Load only starts Timer2. Its first tick runs one-time setup: it calls
' the setup helpers, records the program version, creates the grids, sets the month and year
' controls, and only then attaches the change handlers. VisibleDays_Changed is the hub that
' refills every grid when the month, year or a checkbox changes. Each grid owns 42 slots of
' m_Cells, at index 42 * grid + row * 7 + column, and each cell's Tag holds that index so handlers
' can reach the cell's date.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports Xceed

Partial Public Class frmCalendar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup is deferred to the first Timer2 tick, so it runs from the message loop rather than
    ''' inside the Load event.
    ''' </summary>
    Private Sub frmCalendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer2.Enabled = True
    End Sub

    ''' <summary>
    ''' Closing this form ends the whole application through Application.Exit, after settings are
    ''' saved and the connection is closed.
    ''' </summary>
    Private Sub frmCalendar_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        SaveUserSettings()

        oledbCon.CloseConnection()
        Application.Exit()
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' The blnFirstLoad guard makes the block run once, and the timer is stopped at its start
        ' so a slow setup cannot re-enter on a later tick.
        If blnFirstLoad Then

            Timer2.Enabled = False

            Me.Text = "Женский календарь (версия " + Mid(Application.ProductVersion, 1, 3) & " beta)"

            Me.MaximumSize = Screen.PrimaryScreen.WorkingArea.Size

            ''' Find & Create Work Data
            FindDB2()

            Call CreateRegWC()

            Call readUserProfiles()

            ' With an empty user id, VisibleDays_Changed skips profile writes and InitUser until a
            ' user id is assigned.
            strUserID = ""
            strUserLogin = ""
            oledbCon.Connection("", True)
            ' tblVersion is kept as a single row with id 1: it is inserted when the table is empty
            ' and overwritten otherwise.
            If oledbCon.CommandScalar("SELECT count(id) FROM tblVersion") < 1 Then
                oledbCon.CommandNonQuery("INSERT INTO tblVersion (id, version)VALUES (1,'" & Application.ProductVersion & "')")
            Else
                oledbCon.CommandNonQuery("UPDATE tblVersion SET version = '" + Application.ProductVersion + "' WHERE id=1")
            End If

            ' The grids must exist before any refill, and the handlers are attached only after
            ' cmbMonth and nmudYears are set, so setting those values here does not trigger a
            ' refill.
            Call GridsInit()
            cmbMonth.SelectedIndex = Month(Now()) - 1
            nmudYears.Value = Year(Now())
            btnNow.Text = "Сегодня: " & Date.Today
            AddHandler ckbBloodDays.Click, AddressOf VisibleDays_Changed
            AddHandler nmudYears.ValueChanged, AddressOf VisibleDays_Changed
            AddHandler cmbMonth.SelectedIndexChanged, AddressOf VisibleDays_Changed
            AddHandler ckbFirstDay.Click, AddressOf VisibleDays_Changed
            AddHandler ckbNextDay.Click, AddressOf VisibleDays_Changed
            AddHandler ckbFreeSex.Click, AddressOf VisibleDays_Changed
            AddHandler ckbBadDays.Click, AddressOf VisibleDays_Changed
            AddHandler ckbBaby.Click, AddressOf VisibleDays_Changed
            AddHandler ckbOvulazia.Click, AddressOf VisibleDays_Changed
            AddHandler ckbBoy.Click, AddressOf VisibleDays_Changed
            AddHandler ckbGirl.Click, AddressOf VisibleDays_Changed
            AddHandler ckbComment.Click, AddressOf VisibleDays_Changed
            nmudZikl.Minimum = intMinZiklDays
            nmudZikl.Maximum = intMaxZiklDays
            ' Clearing blnFirstLoad enables FillGrid and the resize handler. The grids stay blank
            ' until something calls VisibleDays_Changed.
            blnFirstLoad = False

            Timer2.Enabled = False
            ' blnLoginOk is reset before LoginUser. VisibleDays_Changed calls InitUser only when
            ' this flag is true and a user id is set.
            blnLoginOk = False
            LoginUser()
        End If

    End Sub
    ''' <summary>
    ''' GridInit reads the shared GridIndex field instead of taking a parameter, so the loop sets it
    ''' before each call. The starting layout is a 2x2 block with 277-pixel column and 242-pixel row
    ''' steps, the same as the smallest layout in frmCalendar_SizeChanged.
    ''' </summary>
    Private Sub GridsInit()
        Dim iGrid As Short
        For iGrid = 0 To 8
            GridIndex = iGrid
            Call GridInit()
        Next
        m_grid(0).Visible = True
        m_grid(1).Visible = True
        m_grid(2).Visible = True
        m_grid(3).Visible = True
        m_grid(4).Visible = False
        m_grid(5).Visible = False
        m_grid(6).Visible = False
        m_grid(7).Visible = False
        m_grid(8).Visible = False
        m_grid(0).Left = 5
        m_grid(0).Top = 53
        m_grid(1).Left = 282
        m_grid(1).Top = 53
        m_grid(2).Left = 5
        m_grid(2).Top = 295
        m_grid(3).Left = 282
        m_grid(3).Top = 295
        intCountShowMonth = 4
    End Sub
    ''' <summary>
    ''' Creates hidden grid GridIndex at 270x240, with a text header row for the month name, a
    ''' column header row, seven Monday-first columns and six 32-pixel rows, giving 42 day cells.
    ''' </summary>
    Private Sub GridInit()
        m_grid(GridIndex) = New Xceed.Grid.GridControl
        m_grid(GridIndex).Height = 240
        m_grid(GridIndex).Width = 270
        m_grid(GridIndex).Tag = CStr(GridIndex)

        Me.Controls.Add(m_grid(GridIndex))


        m_grid(GridIndex).BeginInit()
        m_grid(GridIndex).Visible = False
        m_grid(GridIndex).BackColor = Color.White
        Dim fixedHeaderTextRow As Xceed.Grid.TextRow
        fixedHeaderTextRow = New Xceed.Grid.TextRow
        m_grid(GridIndex).FixedHeaderRows.Add(fixedHeaderTextRow)
        fixedHeaderTextRow.Text = ""
        fixedHeaderTextRow.BackColor = Color.SteelBlue
        fixedHeaderTextRow.ForeColor = Color.White
        fixedHeaderTextRow.Font = New Font("Arial", 12, FontStyle.Bold)
        fixedHeaderTextRow.HorizontalAlignment =
         Xceed.Grid.HorizontalAlignment.Center
        fixedHeaderTextRow.CanBeSelected = False
        fixedHeaderTextRow.CanBeCurrent = False
        Dim columnManagerRow As Xceed.Grid.ColumnManagerRow
        columnManagerRow = New Xceed.Grid.ColumnManagerRow
        m_grid(GridIndex).FixedHeaderRows.Add(columnManagerRow)
        columnManagerRow.CanBeSelected = False
        m_grid(GridIndex).Columns.Add(New Xceed.Grid.Column("Пн"))

        ColumnInit("Пн")
        m_grid(GridIndex).Columns.Add(New Xceed.Grid.Column("Вт"))
        ColumnInit("Вт")
        m_grid(GridIndex).Columns.Add(New Xceed.Grid.Column("Ср"))
        ColumnInit("Ср")
        m_grid(GridIndex).Columns.Add(New Xceed.Grid.Column("Чт"))
        ColumnInit("Чт")
        m_grid(GridIndex).Columns.Add(New Xceed.Grid.Column("Пт"))
        ColumnInit("Пт")
        m_grid(GridIndex).Columns.Add(New Xceed.Grid.Column("Сб"))
        ColumnInit("Сб")
        m_grid(GridIndex).Columns.Add(New Xceed.Grid.Column("Вс"))
        ColumnInit("Вс")
        m_grid(GridIndex).ReadOnly = True
        m_grid(GridIndex).RowSelectorPane.Visible = False
        m_grid(GridIndex).BorderStyle = BorderStyle.None
        m_grid(GridIndex).DataRows.Clear()

        Dim dataRow As Xceed.Grid.DataRow
        Dim i As Short, rows As Short, intCounter As Short
        ' intCounter starts one below the grid's first slot and is raised before each use, so grid
        ' 2 fills m_Cells 84 through 125 in row-major order.
        intCounter = 42 * GridIndex - 1
        For rows = 1 To 6
            dataRow = m_grid(GridIndex).DataRows.AddNew

            dataRow.CanBeSelected = False
            dataRow.Height = 32
            For i = 0 To 6
                dataRow.Cells(i).Value = ""

                dataRow.Cells(i).HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Right
                dataRow.Cells(i).VerticalAlignment = Xceed.Grid.VerticalAlignment.Top
                dataRow.Cells(i).BackgroundImageAlignment = ContentAlignment.BottomCenter
                dataRow.Cells(i).Font = New Font("ARIAL", 10, FontStyle.Bold)
                intCounter += 1

                m_Cells(intCounter) = New clsCellGridInfo
                m_Cells(intCounter).intParentGridIndex = GridIndex
                m_Cells(intCounter).intCellIndexRow = rows - 1
                m_Cells(intCounter).intCellIndexCol = i
                ' The same handlers serve every cell of every grid. They reach the cell's data
                ' through the Tag that FillGrid sets.
                AddHandler dataRow.Cells(i).MouseDown, AddressOf Day_mousedown
                AddHandler dataRow.Cells(i).MouseEnter, AddressOf Day_MouseEnter
                AddHandler dataRow.Cells(i).MouseLeave, AddressOf Day_MouseLeave
                AddHandler dataRow.Cells(i).KeyPress, AddressOf Day_KeyPress
                dataRow.EndEdit()

            Next
        Next
        m_grid(GridIndex).EndInit()


    End Sub
    ''' <summary>
    ''' Configures a column of the grid at GridIndex, not of a grid passed in. Width is fixed at 38
    ''' pixels, and Saturday and Sunday columns get red text.
    ''' </summary>
    Private Sub ColumnInit(ByVal strColName As String)
        m_grid(GridIndex).Columns(strColName).Title = strColName
        m_grid(GridIndex).Columns(strColName).MaxWidth = 38
        m_grid(GridIndex).Columns(strColName).MinWidth = 38
        m_grid(GridIndex).Columns(strColName).HorizontalAlignment =
         Xceed.Grid.HorizontalAlignment.Center
        m_grid(GridIndex).Columns(strColName).CanBeSorted = False
        m_grid(GridIndex).Columns(strColName).CanBeGrouped = False
        m_grid(GridIndex).Columns(strColName).Visible = True
        If strColName = "Сб" Or strColName = "Вс" Then
            m_grid(GridIndex).Columns(strColName).ForeColor = Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Writes one month into a grid. It works out the month's length, starts day 1 under its
    ''' weekday in row 0, numbers the following cells in order and greys out the rest. Each cell's
    ''' date is recorded in its m_Cells slot.
    ''' </summary>
    Private Sub FillGrid(ByVal iGridIndex As Integer, _
    ByVal intMonth As Integer, ByVal intYear As Integer)

        ' Refills are ignored until first-time setup has finished.
        If blnFirstLoad Then Exit Sub
        Dim iRow As Integer, iCol As Integer
        Dim intCountdayOfMonth As Integer, intCountCurrentDay As Integer
        Dim intCounter As Integer
        Dim intCell As Integer, intFlag As Integer

        gridYears(iGridIndex) = intYear
        Dim headerTextRow As Xceed.Grid.TextRow
        ' Only grid 0 writes the period label, which spans nine months. For month 6 of year Y, 6 +
        ' 8 = 14 > 12, so the label ends at month 2 of year Y+1. For month 3 it ends at month 11
        ' of the same year.
        If iGridIndex = 0 Then
            lblCurrentPeriod.Text = "Текущий период: " & MonthName(intMonth)
            If intMonth + 8 > 12 Then
                lblCurrentPeriod.Text += " " & intYear & " - " & MonthName(intMonth + 8 - 12) & " " & (intYear + 1) & " г."
            Else
                lblCurrentPeriod.Text += " - " & MonthName(intMonth + 8) & " " & intYear & " г."
            End If
        End If
        headerTextRow = m_grid(iGridIndex).FixedHeaderRows(0)
        headerTextRow.Text = MonthName(intMonth) & " " & intYear
        ' The grid Title holds the month number as a string.
        m_grid(iGridIndex).Title = CStr(intMonth)
        'Заполняем валуэм ячейки
        If intMonth = 2 Then
            If Not Date.IsLeapYear(intYear) Then
                intCountdayOfMonth = 28
            Else
                intCountdayOfMonth = 29
            End If
        ElseIf intMonth = 1 Or intMonth = 3 Or _
         intMonth = 5 Or intMonth = 7 Or _
         intMonth = 8 Or intMonth = 10 Or _
         intMonth = 12 Then
            intCountdayOfMonth = 31
        Else
            intCountdayOfMonth = 30
        End If
        intCountCurrentDay = 1
        intCounter = 42 * iGridIndex - 1
        For iRow = 0 To 5

            For iCol = 0 To 6
                intCounter += 1
                ' In row 0, a cell gets a day once its column reaches the weekday offset of the
                ' 1st, with Monday as 0. Later rows take days while any remain. If the 1st is a
                ' Wednesday, Weekday returns 3, so columns 0 and 1 stay empty and day 1 lands in
                ' column 2.
                If (iRow = 0 And _
                 iCol >= (Weekday(DateSerial(intYear, intMonth, 1), _
                 FirstDayOfWeek.Monday) - 1)) _
                 Or (iRow > 0 And intCountCurrentDay <= _
                 intCountdayOfMonth) Then


                    m_grid(iGridIndex).DataRows(iRow).Cells(iCol).Value = CStr(intCountCurrentDay)
                    'Set Color Day & weekDay
                    m_grid(iGridIndex).DataRows(iRow).Cells(iCol).BackColor = Color.White
                    m_Cells(intCounter).intCellValue = intCountCurrentDay
                    ' Today's cell gets an 11-point SteelBlue font. Other day cells get the
                    ' 10-point font back, in case the cell showed today before.
                    If intCountCurrentDay = DatePart("d", Now) And _
                     intMonth = DatePart(DateInterval.Month, Now) And _
                     intYear = DatePart(DateInterval.Year, Now) Then
                        m_grid(iGridIndex).DataRows(iRow).Cells(iCol).Font = _
                         New Font("arial", 11, FontStyle.Bold)
                        m_grid(iGridIndex).DataRows(iRow).Cells(iCol).ForeColor = _
                         Color.SteelBlue
                    Else
                        m_grid(iGridIndex).DataRows(iRow).Cells(iCol).ResetForeColor()
                        m_grid(iGridIndex).DataRows(iRow).Cells(iCol).Font = New Font("arial", 10, FontStyle.Bold)
                        ' Saturday and Sunday day cells (columns 5 and 6) get DarkOrange text over
                        ' the column's red.
                        If iCol = 5 Or iCol = 6 Then
                            m_grid(iGridIndex).DataRows(iRow).Cells(iCol).ForeColor = Color.DarkOrange
                        End If
                    End If
                    m_grid(iGridIndex).DataRows(iRow).Cells(iCol).Visible = True
                    m_Cells(intCounter).dtCellDate = _
                     DateSerial(intYear, intMonth, intCountCurrentDay)
                    intCountCurrentDay += 1
                    ' The Tag carries the m_Cells index so cell event handlers can find the date
                    ' behind a cell.
                    m_grid(iGridIndex).DataRows(iRow).Cells(iCol).Tag = intCounter
                Else
                    m_grid(iGridIndex).DataRows(iRow).Cells(iCol).Value = ""
                    m_grid(iGridIndex).DataRows(iRow).Cells(iCol).BackColor = Color.LightGray
                    m_Cells(intCounter).intCellValue = 0
                    ' Empty cells keep value 0 and no date, which tells them apart from real days.
                    m_Cells(intCounter).dtCellDate = Nothing
                    m_grid(iGridIndex).DataRows(iRow).Cells(iCol).Tag = intCounter
                End If
                m_Cells(intCounter).intCellMonth = intMonth
                m_Cells(intCounter).intCellYear = intYear
                m_grid(iGridIndex).DataRows(iRow).Cells(iCol).BackgroundImage = Nothing

            Next

        Next
        ' After the loops, intCounter is this grid's last slot (42 * iGridIndex + 41). Because the
        ' reset starts at 0, it clears day flags for this grid and every lower one. The bound
        ' comes from strWhatIsDay while blnWhatIsDay is written, so blnWhatIsDay must be at least
        ' as long.
        For intCell = 0 To intCounter
            For intFlag = 0 To UBound(m_Cells(intCell).strWhatIsDay, 1)
                m_Cells(intCell).blnWhatIsDay(intFlag) = False
            Next
        Next

    End Sub

    ''' <summary>
    ''' Resizing and the size-limit events all go to frmCalendar_SizeChanged, so layout has one
    ''' source.
    ''' </summary>
    Private Sub frmCalendar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call frmCalendar_SizeChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The window size picks the layout: narrower than 1058 and lower than 800 gives 2x2 (4 grids);
    ''' narrow but taller gives two columns by three rows (6); wide but low gives three by two (6);
    ''' wide and tall gives 3x3 (9). A width of exactly 1058 or a height of exactly 800 matches no
    ''' branch and leaves the layout as it was. Hidden grids are still filled by
    ''' VisibleDays_Changed.
    ''' </summary>
    Private Sub frmCalendar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If blnFirstLoad Then Exit Sub
        If Me.Width < 1058 And Me.Height < 800 Then

            m_grid(0).Visible = True
            m_grid(1).Visible = True
            m_grid(2).Visible = True
            m_grid(3).Visible = True
            m_grid(4).Visible = False
            m_grid(5).Visible = False
            m_grid(6).Visible = False
            m_grid(7).Visible = False
            m_grid(8).Visible = False
            m_grid(0).Left = 5
            m_grid(0).Top = 53
            m_grid(1).Left = 282
            m_grid(1).Top = 53
            m_grid(2).Left = 5
            m_grid(2).Top = 295
            m_grid(3).Left = 282
            m_grid(3).Top = 295
            intCountShowMonth = 4
        ElseIf Me.Width < 1058 And Me.Height > 800 Then
            m_grid(0).Visible = True
            m_grid(1).Visible = True
            m_grid(2).Visible = True
            m_grid(3).Visible = True
            m_grid(4).Visible = True
            m_grid(5).Visible = True
            m_grid(6).Visible = False
            m_grid(7).Visible = False
            m_grid(8).Visible = False
            m_grid(0).Left = 5
            m_grid(0).Top = 53
            m_grid(1).Left = 282
            m_grid(1).Top = 53
            m_grid(2).Left = 5
            m_grid(2).Top = 295
            m_grid(3).Left = 282
            m_grid(3).Top = 295
            m_grid(4).Left = 5
            m_grid(4).Top = 537
            m_grid(5).Left = 282
            m_grid(5).Top = 537
            intCountShowMonth = 6
        ElseIf Me.Width > 1058 And Me.Height < 800 Then
            m_grid(0).Visible = True
            m_grid(1).Visible = True
            m_grid(2).Visible = True
            m_grid(3).Visible = True
            m_grid(4).Visible = True
            m_grid(5).Visible = True
            m_grid(6).Visible = False
            m_grid(7).Visible = False
            m_grid(8).Visible = False
            m_grid(0).Left = 5
            m_grid(0).Top = 53
            m_grid(1).Left = 282
            m_grid(1).Top = 53
            m_grid(2).Left = 559
            m_grid(2).Top = 53
            m_grid(3).Left = 5
            m_grid(3).Top = 295
            m_grid(4).Left = 282
            m_grid(4).Top = 295
            m_grid(5).Left = 559
            m_grid(5).Top = 295
            intCountShowMonth = 6
        ElseIf Me.Width > 1058 And Me.Height > 800 Then
            m_grid(0).Visible = True
            m_grid(1).Visible = True
            m_grid(2).Visible = True
            m_grid(3).Visible = True
            m_grid(4).Visible = True
            m_grid(5).Visible = True
            m_grid(6).Visible = True
            m_grid(7).Visible = True
            m_grid(8).Visible = True
            m_grid(0).Left = 5
            m_grid(0).Top = 53
            m_grid(1).Left = 282
            m_grid(1).Top = 53
            m_grid(2).Left = 559
            m_grid(2).Top = 53
            m_grid(3).Left = 5
            m_grid(3).Top = 295
            m_grid(4).Left = 282
            m_grid(4).Top = 295
            m_grid(5).Left = 559
            m_grid(5).Top = 295
            m_grid(6).Left = 5
            m_grid(6).Top = 537
            m_grid(7).Left = 282
            m_grid(7).Top = 537
            m_grid(8).Left = 559
            m_grid(8).Top = 537
            intCountShowMonth = 9
        End If
    End Sub

    Private Sub frmCalendar_MaximumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MaximumSizeChanged
        Call frmCalendar_SizeChanged(sender, e)
    End Sub

    Private Sub frmCalendar_MinimumSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MinimumSizeChanged
        Call frmCalendar_SizeChanged(sender, e)
    End Sub

    Private Sub frmCalendar_MaximizedBoundsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MaximizedBoundsChanged
        Call frmCalendar_SizeChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Runs on month, year and checkbox changes. It may save the clicked checkbox, then refills all
    ''' nine grids, then reapplies the user's data.
    ''' </summary>
    Private Sub VisibleDays_Changed(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim iGrid As Short, intMonth As Short, intYear As Short


        ' Only a CheckBox sender with a logged-in user id is saved. ckbBloodDays is wired to this
        ' handler but is not in the list, so its clicks only refill.
        If Not IsNothing(sender) AndAlso (sender.GetType().Name = "CheckBox" And Not strUserID = "") Then

            Dim objCheckBox As CheckBox = CType(sender, CheckBox)

            Select Case objCheckBox.Name

                Case "ckbFirstDay", _
                 "ckbNextDay", _
                 "ckbFreeSex", _
                 "ckbBaby", _
                 "ckbOvulazia", _
                 "ckbGirl", _
                 "ckbBoy", _
                 "ckbBadDays", _
                 "ckbComment"

                    ' The column name is "bln" followed by the checkbox Tag, so a Tag of X updates
                    ' column blnX. Checked is written as True or False, and quotes in the user id
                    ' are doubled.
                    oledbCon.CommandNonQuery("UPDATE tbluserprofile SET bln" & objCheckBox.Tag & " = " & _
                     objCheckBox.Checked & " WHERE intUserID = '" & strUserID.Replace("'", "''") & _
                     "'")

            End Select

        End If
        ' Grids take nine consecutive months from the selected one. The month wraps to 1 with the
        ' year raised, so starting at month 11 of year Y, grid 2 shows month 1 of year Y+1.
        intMonth = cmbMonth.SelectedIndex + 1
        intYear = nmudYears.Value
        For iGrid = 0 To 8
            If intMonth > 12 Then
                intMonth = 1
                intYear = intYear + 1
            End If
            Call FillGrid(iGrid, intMonth, intYear)
            intMonth = intMonth + 1
        Next
        ' InitUser runs after the refill because FillGrid has just cleared every day flag.
        If blnLoginOk And Not strUserID = "" Then
            InitUser()
        End If

    End Sub
End Class
