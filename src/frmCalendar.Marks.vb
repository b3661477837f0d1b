' Loads a signed-in user's stored profile and recorded start dates from tblZikl over an OLE DB
' connection, derives interval statistics from those dates, and marks the calendar grid cells with
' day categories. InitUser drives the whole pass. It sets the visible window minDate..maxDate,
' then calls FillCells for each recorded or projected start, and FillCells uses FillCellsDay to
' raise per-category flags on m_Cells entries. Only after all flags are set does InitUser walk
' m_Cells and paint them through FillCellsWhatIsDay. The painters read the shared GridIndex,
' RowIndex and CellIndex fields, so those must be set before each call. SaveUserSettings and
' LoadUserSettings write and read the same checkbox, window geometry and panel expansion columns
' of tbluserprofile.
Imports System.Data.OleDb
Imports Xceed.Grid
Imports Xceed.Grid.Collections
Partial Public Class frmCalendar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the labels and every mark for the month chosen in cmbMonth and nmudYears. It only
    ''' flags and paints cells that already exist in m_Cells and m_grid, so the grid must be laid
    ''' out before this runs.
    ''' </summary>
    Private Sub InitUser()
        Dim i As Integer
        Dim iUserZikl As Short = 0
        Dim iZiklDaysCount As Short = 0
        Dim iIntervalCount As Short = 0
        Dim iZiklDaysSum As Short
        Dim dtDate As Date
        Dim UserDataReader As OleDbDataReader
        Dim j As Integer

        lblUserWelcome.Text = "Здравствуйте, " & vbCrLf & strUserLogin & "!"
        UserDataReader = oledbCon.CommandReader("select intZikl from tbluserprofile WHERE intUserID = '" & Replace(strUserID, "'", "''") & "'")

        ' A stored intZikl of 0 selects automatic mode. A nonzero value is a fixed length that is
        ' copied into nmudZikl. With no profile row, iUserZikl stays 0 and the computed average is
        ' used later instead.
        If UserDataReader.Read = True Then
            If UserDataReader.Item("intZikl") = 0 Then
                UserDataReader.Close()
                rdbtnAuto.Checked = True
            Else
                iUserZikl = UserDataReader.Item("intZikl")
                UserDataReader.Close()
                rdbtnPeriod.Checked = True
                If nmudZikl.Value <> iUserZikl Then nmudZikl.Value = iUserZikl
            End If
        Else
            UserDataReader.Close()
        End If

        iZiklDaysSum = 0
        iZiklDaysCount = 0
        ' 28 is the fallback that stays in place while fewer than two dates are recorded.
        intMaxZikl = 28
        intMinZikl = 28
        intMidZikl = 28

        ' Newest first, so each row is earlier than the one before it and DateDiff yields a
        ' positive gap in days.
        UserDataReader = oledbCon.CommandReader("SELECT dtZikl FROM tblZikl WHERE (intUserID = '" & Replace(strUserID, "'", "''") & "') ORDER BY dtZikl DESC")
        dtDate = Nothing
        Do While UserDataReader.Read
            ' On the first row dtDate is still empty, so that row only seeds the previous date and
            ' no interval is counted.
            If dtDate <> Nothing Then

                i = DateDiff(DateInterval.Day, UserDataReader.Item("dtZikl"), dtDate)
                ' Both bounds are exclusive. Only gaps strictly between intMinZiklDays and
                ' intMaxZiklDays feed the average, so one skipped entry that doubles a gap does
                ' not distort it.
                If i > intMinZiklDays And i < intMaxZiklDays Then
                    iZiklDaysSum += i
                    iZiklDaysCount += 1
                End If
                ' Min and max take every interval, including ones left out of the average. The
                ' first interval sets both, so they keep 28 only while there is no interval.
                If intMaxZikl < i Or iIntervalCount = 0 Then intMaxZikl = i
                If intMinZikl > i Or iIntervalCount = 0 Then intMinZikl = i
                iIntervalCount += 1
            End If
            dtDate = UserDataReader.Item("dtZikl")
        Loop
        ' The average needs at least one accepted gap, and the three labels are cleared otherwise.
        ' Math.Round rounds halves to even: gaps 27, 30 and 29 give 86/3 = 28.67, which becomes
        ' 29, while a mean of exactly 28.5 becomes 28.
        If iZiklDaysSum > 0 And iZiklDaysCount > 0 Then
            intMidZikl = Math.Round(iZiklDaysSum / iZiklDaysCount)
            If intMidZikl > intMaxZiklDays Then
                intMidZikl = intMaxZiklDays
            End If
            If intMidZikl < intMinZiklDays Then
                intMidZikl = intMinZiklDays
            End If
            lblMaxZikl.Text = "Максимальный период - " & intMaxZikl & " дней."
            lblMinZikl.Text = "Минимальный период - " & intMinZikl & " дней."
            lblMidZikl.Text = "Ваш средний период - " & intMidZikl & " дней."
        Else
            lblMaxZikl.Text = ""
            lblMinZikl.Text = ""
            lblMidZikl.Text = ""
        End If

        UserDataReader.Close()

        ' With no fixed length from the profile, the average becomes the working length for the
        ' projections below and is shown in nmudZikl.
        If iUserZikl = 0 Then
            iUserZikl = intMidZikl
            If nmudZikl.Value <> iUserZikl Then nmudZikl.Value = iUserZikl
        End If


        ' Fetches the most recent start. When there are no rows, dtDate keeps its empty value and
        ' the day label is cleared.
        UserDataReader = oledbCon.CommandReader("SELECT TOP 1 dtZikl FROM tblZikl WHERE intUserID = '" & Replace(strUserID, "'", "''") & "' ORDER BY dtZikl DESC")
        If UserDataReader.Read = True Then
            dtDate = UserDataReader.Item("dtZikl")
        End If
        UserDataReader.Close()
        ' The start day counts as day 1. A start three calendar days before now gives DateDiff =
        ' 3, and the label shows day 4.
        If Now() > dtDate And dtDate <> Nothing Then
            lblDayZikl.Text = "У Вас сейчас " & DateDiff("d", dtDate, Now()) + 1 & "-й день периода."
        Else
            lblDayZikl.Text = ""
        End If


        ' minDate is the day before the first of the selected month, so the strict > in the
        ' queries below still includes the first of the month.
        minDate = DateSerial(CInt(nmudYears.Value), cmbMonth.SelectedIndex + 1, 1)
        minDate = minDate.AddDays(-1)

        ' maxDate is the first day of the month nine months after the selected one, which wraps
        ' into the next year when needed. Selecting index 10 gives 11 + 9 = 20, which becomes
        ' month 8 of the following year. The window therefore covers the selected month and the
        ' eight after it.
        If cmbMonth.SelectedIndex + 1 + 9 > 12 Then
            maxDate = DateSerial(CInt(nmudYears.Value + 1), cmbMonth.SelectedIndex + 1 + 9 - 12, 1)
        Else
            maxDate = DateSerial(CInt(nmudYears.Value), cmbMonth.SelectedIndex + 1 + 9, 1)
        End If

        ' Skips all start marks when no start is recorded, since both tests match an empty Date.
        If IsNothing(dtDate) = False And dtDate <> CDate("0:00:00") Then

            ' There are three cases for the latest start. If it lies after the window, only the
            ' recorded starts inside the window are marked and nothing is projected. If it lies
            ' inside the window, the recorded starts are marked and projections continue from the
            ' latest one. If it lies before the window, it is stepped forward into the window and
            ' only projections are marked.
            If dtDate > maxDate = True Then
                UserDataReader = oledbCon.CommandReader("SELECT dtZikl FROM tblZikl WHERE (intUserID = '" & Replace(strUserID, "'", "''") & "' and (dtZikl>CDate('" & minDate & "')) and (dtZikl<CDate('" & maxDate & "'))) ORDER BY dtZikl")
                Do While UserDataReader.Read = True
                    Call FillCells(UserDataReader.Item("dtZikl"), False)
                Loop
                UserDataReader.Close()

            ElseIf dtDate > minDate = True Then
                UserDataReader = oledbCon.CommandReader("SELECT dtZikl FROM tblZikl WHERE (intUserID = '" & Replace(strUserID, "'", "''") & "' and (dtZikl>CDate('" & minDate & "')) and (dtZikl<CDate('" & maxDate & "'))) ORDER BY dtZikl")
                Do While UserDataReader.Read = True
                    Call FillCells(UserDataReader.Item("dtZikl"), False)
                Loop
                UserDataReader.Close()
                dtDate = dtDate.AddDays(iUserZikl)
                ' Projections run up to iUserZikl - 7 days past maxDate. A projected start just
                ' beyond the window still gets FillCells, and its marks counted backward that fall
                ' inside the window are kept. With 28, a start at maxDate + 20 is still processed,
                ' because 20 < 21.
                Do While dtDate < maxDate.AddDays(iUserZikl - 7)
                    Call FillCells(dtDate, True)
                    dtDate = dtDate.AddDays(iUserZikl)
                Loop

            Else
                ' Steps by whole lengths until the first projection that is not before minDate.
                ' This relies on iUserZikl being positive.
                Do While dtDate < minDate
                    dtDate = dtDate.AddDays(iUserZikl)
                Loop
                Do While dtDate < maxDate.AddDays(iUserZikl - 7)
                    Call FillCells(dtDate, True)
                    dtDate = dtDate.AddDays(iUserZikl)
                Loop
            End If

        End If

        ' A comment day is flagged on itself: offsets 0 to 0 backward touch only dtDayDate.
        UserDataReader = oledbCon.CommandReader("SELECT dtDayDate FROM tblComment WHERE intUserID = '" & Replace(strUserID, "'", "''") & "' and dtDayDate>CDate('" & minDate & "') and dtDayDate<CDate('" & maxDate & "') ORDER BY dtDayDate")

        Do While UserDataReader.Read = True
            Call FillCellsDay(UserDataReader.Item("dtDayDate"), False, 0, 0, "Comment")
        Loop
        UserDataReader.Close()

        ' Painting pass. The shared grid coordinates are loaded from the cell first because every
        ' painter reads them instead of taking parameters.
        For i = 0 To UBound(m_Cells)
            If IsNothing(m_Cells(i)) = False Then
                If IsNothing(m_Cells(i).dtCellDate) = False And IsDate(m_Cells(i).dtCellDate) = True Then
                    GridIndex = m_Cells(i).intParentGridIndex
                    RowIndex = m_Cells(i).intCellIndexRow
                    CellIndex = m_Cells(i).intCellIndexCol
                    ' A day of the month with no other mark is a 50/50 day once the user has a start.
                    If dtDate <> Nothing And m_Cells(i).intCellValue > 0 And Array.IndexOf(m_Cells(i).blnWhatIsDay, True) = -1 Then Call FillCellsWhatIsDay("50_50Day", i)

                    ' Flags are painted in the order of strWhatIsDay. When a cell has several
                    ' flags, the last BackColor written wins. Image categories set BackgroundImage
                    ' instead, so an icon stays over whatever colour is applied.
                    For j = 0 To UBound(m_Cells(i).strWhatIsDay)
                        If m_Cells(i).blnWhatIsDay(j) = True Then
                            Call FillCellsWhatIsDay(m_Cells(i).strWhatIsDay(j), i)
                        End If
                    Next
                End If
            End If
        Next

        ' Seeds the day-of-period counter with the latest recorded start before the first of the
        ' month, so cells ahead of the first start in the window still get a number.
        UserDataReader = oledbCon.CommandReader("SELECT dtZikl FROM tblZikl WHERE intUserID = '" & Replace(strUserID, "'", "''") & "' and dtZikl<CDate('" & minDate.AddDays(1) & "') ORDER BY dtZikl DESC")
        If UserDataReader.Read = True Then dtDate = UserDataReader.Item("dtZikl")
        UserDataReader.Close()
        For i = 0 To UBound(m_Cells)
            If IsNothing(m_Cells(i)) = False Then
                If IsNothing(m_Cells(i).dtCellDate) = False And IsDate(m_Cells(i).dtCellDate) = True Then
                    ' Each FirstDay or FirstFutureDay cell resets the base for the entries that
                    ' follow. The start cell itself gets 1 and the next day gets 2.
                    If m_Cells(i).blnWhatIsDay(Array.IndexOf(m_Cells(i).strWhatIsDay, "FirstDay")) = True Or m_Cells(i).blnWhatIsDay(Array.IndexOf(m_Cells(i).strWhatIsDay, "FirstFutureDay")) = True Then
                        dtDate = m_Cells(i).dtCellDate
                    End If
                    m_Cells(i).intZiklDay = DateDiff("d", dtDate, m_Cells(i).dtCellDate) + 1
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Writes only for a signed-in user. Booleans and integers are concatenated into the statement
    ''' as text, with the current form geometry and panel states taken as they are at call time.
    ''' </summary>
    Private Sub SaveUserSettings()
        Dim strSQL As String
        If strUserID <> "" And blnLoginOk = True Then
            strSQL = "UPDATE tbluserprofile SET "
            strSQL = strSQL & " blnBloodDays = " & ckbBloodDays.Checked
            strSQL = strSQL & ", blnFirstDay = " & ckbFirstDay.Checked
            strSQL = strSQL & ", blnNextDay = " & ckbNextDay.Checked
            strSQL = strSQL & ", blnFreeSex = " & ckbFreeSex.Checked
            strSQL = strSQL & ", blnBaby = " & ckbBaby.Checked
            strSQL = strSQL & ", blnOvulazia = " & ckbOvulazia.Checked
            strSQL = strSQL & ", blnGirl = " & ckbGirl.Checked
            strSQL = strSQL & ", blnBoy = " & ckbBoy.Checked
            strSQL = strSQL & ", blnBadDays = " & ckbBadDays.Checked
            strSQL = strSQL & ", blnComment = " & ckbComment.Checked
            strSQL = strSQL & ", intWindowHeight = " & Me.Height
            strSQL = strSQL & ", intWindowWidth = " & Me.Width
            strSQL = strSQL & ", intWindowLeft = " & Me.Left
            strSQL = strSQL & ", intWindowTop = " & Me.Top
            strSQL = strSQL & ", blnUserInfo = " & tfrUserInfo.IsExpanded
            strSQL = strSQL & ", blnStat = " & tfrStat.IsExpanded
            strSQL = strSQL & ", blnCalendar = " & tfrCalendar.IsExpanded
            strSQL = strSQL & ", blnPeriod = " & tfrPeriod.IsExpanded
            strSQL = strSQL & ", blnImages = " & tfrImages.IsExpanded
            strSQL = strSQL & " WHERE intUserID = '" & Replace(strUserID, "'", "''") & "'"
            oledbCon.CommandNonQuery(strSQL)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SaveUserSettings column for column. Nothing is applied when the user row is missing.
    ''' </summary>
    Private Sub LoadUserSettings()
        Dim UserDataReader As OleDbDataReader
        Dim iUserWindowHeight As Integer
        Dim iUserWindowWidth As Integer
        Dim iUserWindowLeft As Integer
        Dim iUserWindowTop As Integer

        If strUserID <> "" And blnLoginOk = True Then
            UserDataReader = oledbCon.CommandReader("SELECT * FROM tbluserprofile WHERE intUserID = '" & Replace(strUserID, "'", "''") & "'")
            If UserDataReader.Read = True Then
                ckbBloodDays.Checked = UserDataReader.Item("blnBloodDays")
                ckbFirstDay.Checked = UserDataReader.Item("blnFirstDay")
                ckbNextDay.Checked = UserDataReader.Item("blnNextDay")
                ckbFreeSex.Checked = UserDataReader.Item("blnFreeSex")
                ckbBaby.Checked = UserDataReader.Item("blnBaby")
                ckbOvulazia.Checked = UserDataReader.Item("blnOvulazia")
                ckbGirl.Checked = UserDataReader.Item("blnGirl")
                ckbBoy.Checked = UserDataReader.Item("blnBoy")
                ckbBadDays.Checked = UserDataReader.Item("blnBadDays")
                ckbComment.Checked = UserDataReader.Item("blnComment")
                iUserWindowHeight = UserDataReader.Item("intWindowHeight")
                iUserWindowWidth = UserDataReader.Item("intWindowWidth")
                iUserWindowLeft = UserDataReader.Item("intWindowLeft")
                iUserWindowTop = UserDataReader.Item("intWindowTop")

                ' All four values being 0 means no geometry was ever saved, so the form keeps its
                ' current bounds.
                If Not (iUserWindowHeight = 0 And iUserWindowWidth = 0 And iUserWindowLeft = 0 And iUserWindowTop = 0) Then

                    ' Clamps against the primary screen's working area so the window opens
                    ' reachable. Size is capped at the area, negative positions go to 0, and an
                    ' off-screen left or top is pulled back to 300 pixels short of the edge. A
                    ' left of 2500 on an area 1920 wide becomes 1620.
                    If iUserWindowHeight > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Height Then
                        iUserWindowHeight = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Height
                    End If
                    If iUserWindowWidth > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Width Then
                        iUserWindowWidth = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Width
                    End If
                    If iUserWindowLeft > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Width Then
                        iUserWindowLeft = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Width - 300
                    End If
                    If iUserWindowLeft < 0 Then
                        iUserWindowLeft = 0
                    End If
                    If iUserWindowTop < 0 Then
                        iUserWindowTop = 0
                    End If
                    If iUserWindowTop > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Height Then
                        iUserWindowTop = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Size.Height - 300
                    End If

                    Me.Height = iUserWindowHeight
                    Me.Width = iUserWindowWidth
                    Me.Left = iUserWindowLeft
                    Me.Top = iUserWindowTop

                End If
                tfrUserInfo.IsExpanded = UserDataReader.Item("blnUserInfo")
                tfrStat.IsExpanded = UserDataReader.Item("blnStat")
                tfrCalendar.IsExpanded = UserDataReader.Item("blnCalendar")
                tfrPeriod.IsExpanded = UserDataReader.Item("blnPeriod")
                tfrImages.IsExpanded = UserDataReader.Item("blnImages")
            End If
            UserDataReader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Raises all category flags derived from one start date. Offsets counted backward are days
    ''' before dtStart, and offsets counted forward are days after it.
    ''' </summary>
    Private Sub FillCells(ByVal dtStart As Date, ByVal blnIsFuture As Boolean, Optional ByVal intFactZiklDays As Integer = 0)

        Dim intOvulaziaDay As Integer = 14 'При дефолтном значении - день овуляции

        ' With nmudZikl enabled, the offset is half its value. Assigning to Integer rounds halves
        ' to even, so 28 gives 14 and 27 gives 14 as well (13.5).
        If nmudZikl.Enabled = True Then
            intOvulaziaDay = nmudZikl.Value / 2
        Else
            ' Otherwise the offset lies midway between intMinZikl - 18 and intMaxZikl - 11. With
            ' min 26 and max 32 that is 8 + Round(6.5) = 8 + 6 = 14.
            intOvulaziaDay = intMinZikl - 18 + Math.Round(((intMaxZikl - 11) - (intMinZikl - 18)) / 2)

            ' A length above the observed maximum replaces the upper end. For example, nmudZikl 34
            ' with min 26 gives 8 + Round(7.5) = 16.
            If nmudZikl.Value > intMaxZikl Then
                intOvulaziaDay = intMinZikl - 18 + Math.Round((nmudZikl.Value - 11 - (intMinZikl - 18)) / 2)
            End If
            ' A length below the observed minimum uses it for both ends, which gives length - 18 +
            ' Round(3.5) = length - 14. For example, 24 gives 10.
            If nmudZikl.Value < intMinZikl Then
                intOvulaziaDay = nmudZikl.Value - 18 + Math.Round(((nmudZikl.Value - 11) - (nmudZikl.Value - 18)) / 2)
            End If
        End If

        ' The blnForward = False calls count backward from dtStart, so each offset here is days
        ' before the start. The True calls count forward, with 0 being the start day itself.
        Call FillCellsDay(dtStart, False, intOvulaziaDay, intOvulaziaDay, "OvulaziaDay")
        Call FillCellsDay(dtStart, False, 1, 5, "BadDay")

        Call FillCellsDay(dtStart, True, 1, 3, "BadDay")
        ' With an offset of 14, BabyDay covers 10 to 18 days before the start. BoyDay takes the
        ' four days nearer the start (10 to 13) and GirlDay the four days further back (15 to 18).
        Call FillCellsDay(dtStart, False, intOvulaziaDay - 4, intOvulaziaDay + 4, "BabyDay")

        Call FillCellsDay(dtStart, False, intOvulaziaDay - 4, intOvulaziaDay - 1, "BoyDay")
        Call FillCellsDay(dtStart, False, intOvulaziaDay + 1, intOvulaziaDay + 4, "GirlDay")

        If blnIsFuture = True Then
            Call FillCellsDay(dtStart, True, 0, 0, "FirstFutureDay")
        Else
            Call FillCellsDay(dtStart, True, 0, 0, "FirstDay")
        End If

        ' FreeSex overlaps the BadDay days before the start. BadDay paints an image and FreeSex a
        ' colour, so both remain visible on the same cell.
        Call FillCellsDay(dtStart, False, 1, 5, "FreeSex")
        Call FillCellsDay(dtStart, True, 1, 4, "FreeSex")
    End Sub

    ''' <summary>
    ''' For each offset the date is kept only inside minDate..maxDate, both ends inclusive, after
    ''' DateValue drops any time part. SearchIndexCellInDate must leave CellIndexInCells at the
    ''' matching m_Cells entry, or -1 when no cell shows that date. The flag is located by category
    ''' name in strWhatIsDay. Setting a flag twice is harmless.
    ''' </summary>
    Private Sub FillCellsDay(ByVal dtStart As Date, ByVal blnForward As Boolean, ByVal iFirstDay As Short, ByVal iLastDay As Short, ByVal strWhatIsDay As String)
        Dim i As Short


        ' blnForward = True walks forward from dtStart and False walks backward. Nothing is
        ' marked when iFirstDay > iLastDay. This only sets flags; painting happens later in
        ' InitUser.
        For i = iFirstDay To iLastDay

            If blnForward = True Then
                If DateValue(dtStart.AddDays(i)) <= maxDate And DateValue(dtStart.AddDays(i)) >= minDate Then
                    Call SearchIndexCellInDate(dtStart.AddDays(i))
                    If CellIndexInCells <> -1 Then
                        m_Cells(CellIndexInCells).blnWhatIsDay(Array.IndexOf(m_Cells(CellIndexInCells).strWhatIsDay, strWhatIsDay)) = True
                    End If
                End If
            ElseIf DateValue(dtStart.AddDays(-i)) >= minDate And DateValue(dtStart.AddDays(-i)) <= maxDate Then
                Call SearchIndexCellInDate(dtStart.AddDays(-i))
                If CellIndexInCells <> -1 Then
                    m_Cells(CellIndexInCells).blnWhatIsDay(Array.IndexOf(m_Cells(CellIndexInCells).strWhatIsDay, strWhatIsDay)) = True
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each category paints only when its own checkbox is ticked and ckbBloodDays is ticked too.
    ''' 50_50Day needs only ckbBloodDays, and Comment needs only ckbComment. Only Comment uses
    ''' intCellIndexInCells.
    ''' </summary>
    Private Sub FillCellsWhatIsDay(ByVal strWhatIsDay As String, ByVal intCellIndexInCells As Integer)
        Select Case strWhatIsDay
            Case "FirstDay"
                If ckbFirstDay.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsFirstDay()
            Case "FirstFutureDay"
                If ckbNextDay.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsFirstFutureDay()
            Case "FreeSex"
                If ckbFreeSex.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsFreeSex()
            Case "BadDay"
                If ckbBadDays.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsBadDay()
            Case "OvulaziaDay"
                If ckbOvulazia.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsOvulaziaDay()
            Case "BabyDay"
                If ckbBaby.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsBabyDay()
            Case "BoyDay"
                If ckbBoy.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsBoyDay()
            Case "GirlDay"
                If ckbGirl.Checked = True And ckbBloodDays.Checked = True Then Call FillCellsGirlDay()
            Case "50_50Day"
                If ckbBloodDays.Checked = True Then Call FillCells50_50Day()
            Case "Comment"
                If ckbComment.Checked = True Then Call FillCellsComment(intCellIndexInCells)
        End Select
    End Sub


    ''' <summary>
    ''' Each painter changes the single cell addressed by the shared GridIndex, RowIndex and
    ''' CellIndex, so the caller sets those first.
    ''' </summary>
    Private Sub FillCellsFirstFutureDay()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackColor = Color.Magenta
        End With
    End Sub

    Private Sub FillCellsFirstDay()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackColor = Color.Red
        End With
    End Sub
    Private Sub FillCellsFreeSex()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackColor = Color.LightGreen
        End With
    End Sub
    Private Sub FillCells50_50Day()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackColor = Color.Yellow
        End With
    End Sub
    ''' <summary>
    ''' Image painters set BackgroundImage, which leaves the colour from a BackColor painter in
    ''' place.
    ''' </summary>
    Private Sub FillCellsBadDay()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackgroundImage = imglIcons16x16.Images(3)
        End With
    End Sub

    Private Sub FillCellsOvulaziaDay()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackColor = Color.FromArgb(255, 255, 255, 100)
        End With
    End Sub

    Private Sub FillCellsBabyDay()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackColor = Color.FromArgb(255, 255, 232, 170)
        End With
    End Sub

    ''' <summary>
    ''' BoyDay and GirlDay share BackgroundImage with BadDay, so whichever of these three is painted
    ''' last decides the icon.
    ''' </summary>
    Private Sub FillCellsBoyDay()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackgroundImage = imglIcons16x16.Images(0)
        End With
    End Sub

    Private Sub FillCellsGirlDay()
        With m_grid(GridIndex).DataRows(RowIndex)
            .Cells(CellIndex).BackgroundImage = imglIcons16x16.Images(1)
        End With
    End Sub

End Class
