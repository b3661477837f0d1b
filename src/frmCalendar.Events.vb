Imports Xceed.Grid
Imports Xceed.SmartUI
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils

Partial Public Class frmCalendar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the cycle-length mode to the profile only after startup and login, with a user ID set.
    ''' Auto mode stores 0; manual mode stores the spinner value. The grids are then refilled.
    ''' </summary>
    Private Sub rdbtnAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbtnAuto.CheckedChanged
        If Not blnFirstLoad And blnLoginOk And Not strUserID = "" Then
            If rdbtnAuto.Checked Then
                nmudZikl.Enabled = False

                oledbCon.CommandNonQuery("UPDATE tbluserprofile SET intZikl = 0 " _
                                       & "WHERE intUserID = '" & strUserID & "'")
            Else
                nmudZikl.Enabled = True
                oledbCon.CommandNonQuery("UPDATE tbluserprofile SET intZikl = " & nmudZikl.Value _
                                       & " WHERE intUserID = '" & strUserID & "'")
            End If

            VisibleDays_Changed(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Only manual mode writes the value. In auto mode the spinner is disabled, and a change there
    ''' is not saved.
    ''' </summary>
    Private Sub nmudZikl_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nmudZikl.ValueChanged
        If Not blnFirstLoad And Not rdbtnAuto.Checked And blnLoginOk And Not strUserID = "" Then
            oledbCon.CommandNonQuery("UPDATE tbluserprofile SET intZikl = " & nmudZikl.Value _
                                   & " WHERE intUserID = '" & strUserID & "'")

            VisibleDays_Changed(sender, e)
        End If
    End Sub

    Private Sub ckbBloodDays_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckbBloodDays.CheckedChanged
        If ckbBloodDays.CheckState = CheckState.Checked Then
            grbxBloodDays.Enabled = True
        Else
            grbxBloodDays.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' SelectedIndex is the zero-based month, so it also equals the previous month's one-based
    ''' number. For January (index 0) this gives 12 with the year minus one, so January 2024 becomes
    ''' December 2023 (index 11).
    ''' </summary>
    Private Sub btnPrevMonth_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles btnPrevMonth.Click, MnBack.Click
        Dim intMonth As Short = cmbMonth.SelectedIndex
        Dim intYears As Short = nmudYears.Value

        If intMonth < 1 Then
            intMonth = 12
            intYears = intYears - 1
        End If

        ' The month is set before the year. Each set can fire VisibleDays_Changed through the
        ' handlers attached at startup, so a year change refills the grids twice.
        cmbMonth.SelectedIndex = intMonth - 1
        nmudYears.Value = intYears
    End Sub

    ''' <summary>
    ''' Index + 2 is the next month's one-based number. December (index 11) gives 13, which wraps to
    ''' January of the following year.
    ''' </summary>
    Private Sub btnNextMonth_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles btnNextMonth.Click, MnNext.Click
        Dim intMonth As Short = cmbMonth.SelectedIndex + 2
        Dim intYears As Short = nmudYears.Value

        If intMonth > 12 Then
            intMonth = 1
            intYears = intYears + 1
        End If

        cmbMonth.SelectedIndex = intMonth - 1
        nmudYears.Value = intYears
    End Sub

    ''' <summary>
    ''' Looks up today's cell. If it lies in a grid the current layout shows (4, 6 or 9 months) and
    ''' its row index is at least 1, the blink starts at once.
    ''' </summary>
    Private Sub btnNow_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles btnNow.Click, MnNow.Click
        SearchIndexCellInDate(DateValue(Now))

        If CellIndexInCells > -1 And GridIndex >= 0 And (GridIndex <= 3 And intCountShowMonth = 4 Or GridIndex <= 5 And intCountShowMonth = 6 Or GridIndex <= 8 And intCountShowMonth = 9) And RowIndex >= 1 And CellIndex >= 0 Then
            Timer1.Enabled = True
        Else
            ' Otherwise the start month is moved back by 1, 2 or 3 months, depending on the
            ' layout, before the blink starts. With four months shown in March, the view starts in
            ' February, so March lands in grid 1.
            If intCountShowMonth = 4 Then

                cmbMonth.SelectedIndex = Month(DateAdd(DateInterval.Month, -1, Now)) - 1
                nmudYears.Value = Year(DateAdd(DateInterval.Month, -1, Now))
            ElseIf intCountShowMonth = 6 Then
                cmbMonth.SelectedIndex = Month(DateAdd(DateInterval.Month, -2, Now)) - 1
                nmudYears.Value = Year(DateAdd(DateInterval.Month, -2, Now))
            ElseIf intCountShowMonth = 9 Then
                cmbMonth.SelectedIndex = Month(DateAdd(DateInterval.Month, -3, Now)) - 1
                nmudYears.Value = Year(DateAdd(DateInterval.Month, -3, Now))
            End If
            Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Blinks today's cell. Today's cell is looked up again on each tick, because the shared
    ''' position fields can change between ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        NowTimeTick = NowTimeTick + 1

        ' Odd ticks highlight the cell in SteelBlue with large white text and no image. Even ticks
        ' restore the look FillGrid gives today and redraw the cell's day-type marks.
        If NowTimeTick Mod 2 = 1 Then
            SearchIndexCellInDate(DateValue(Now))
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).BackColor = Color.SteelBlue
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).BackgroundImage = Nothing

            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).Font = New Font("arial", 16, FontStyle.Bold)
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).ForeColor = Color.White
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Center
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).VerticalAlignment = Xceed.Grid.VerticalAlignment.Center
        Else
            SearchIndexCellInDate(DateValue(Now))
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).BackColor = Color.White

            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).Font = New Font("arial", 11, FontStyle.Bold)
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).ForeColor = Color.SteelBlue
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).HorizontalAlignment = Xceed.Grid.HorizontalAlignment.Right
            m_grid(GridIndex).DataRows(RowIndex).Cells(CellIndex).VerticalAlignment = Xceed.Grid.VerticalAlignment.Top
            Dim intI As Integer
            For intI = 0 To UBound(m_Cells(CellIndexInCells).strWhatIsDay)
                If m_Cells(CellIndexInCells).blnWhatIsDay(intI) Then
                    FillCellsWhatIsDay(m_Cells(CellIndexInCells).strWhatIsDay(intI), CellIndexInCells)
                End If
            Next intI
        End If

        ' Six ticks make three highlight-and-restore pairs that end restored. The counter is reset
        ' so the next blink starts from odd again.
        If NowTimeTick = 6 Then
            Timer1.Enabled = False
            NowTimeTick = 0
        End If
    End Sub

    ''' <summary>
    ''' When auto-login is on, the user is asked to turn it off first. Cancel does nothing. After OK
    ''' the login runs even if deleting the auto-login entry failed.
    ''' </summary>
    Private Sub MenuUser_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuUser.Click, Tool1.Click
        If Not isAutoLogin() = "" Then
            If MsgBox("В настоящий момент включен автовход в программу. Для смены пользователя необходимо отключить автоматический вход для пользователя - " & strUserLogin & ". Вы хотите отключить автовход?", MsgBoxStyle.OkCancel, "Включен режим автоматического входа") = MsgBoxResult.Ok Then
                If Not deleteAutoLogin(getUserCountByVector(strUserID)) Then
                    MsgBox("Ошибка при удалении автологина. За инструкциями по удалению автологина вручную обращайтесь к справке.", MsgBoxStyle.Critical, "Неизвестная ошибка")
                End If
                LoginUser()
            End If
        Else
            LoginUser()
        End If
    End Sub

    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuExit.Click, Tool6.Click
        Me.Close()
    End Sub

    Private Sub MenuHelp_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuHelp.Click, Tool5.Click
        Process.Start("WomenCalendar_v1.1_help.chm")
    End Sub

    Private Sub MenuSite_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuSite.Click
        Process.Start("http://www.program-site.example/programming")
    End Sub

    Private Sub MenuUpdate_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuUpdate.Click
        ' Appends the product version as a query parameter.
        Process.Start("http://www.program-site.example/programming/index.asp?cont=checkversion&program=wcalendar&version=" & Application.ProductVersion)
    End Sub

    Private Sub MenuAbout_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuAbout.Click
        Dim frmA As New frmAbout

        frmA.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The dialog opens with the database-import option preselected. The grids are refilled
    ''' afterwards so imported data shows.
    ''' </summary>
    Private Sub MenuImport_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuImport.Click
        Dim frmI As New frmDataBaseImport

        frmI.rdbImportBase.Checked = True
        frmI.ShowDialog(Me)
        VisibleDays_Changed(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' After a zip import, an empty user ID puts the form in the no-user state and reloads the user
    ''' profiles before the refill.
    ''' </summary>
    Private Sub MenuImportZip_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuImportZip.Click
        Dim frmI As New frmDataBaseImport

        frmI.rdbImportZip.Checked = True
        frmI.ShowDialog(Me)

        If strUserID = "" Then
            blnLoginOk = False
            pnlnoUser.Visible = True
            lblUserWelcome.Text = "Пользователь не определен"

            readUserProfiles()
        End If
        VisibleDays_Changed(Nothing, Nothing)
    End Sub

    Private Sub MenuExportToZIP_Click(ByVal sender As System.Object, ByVal e As Xceed.SmartUI.SmartItemClickEventArgs) Handles MenuExportToZIP.Click
        Dim frmE As New frmExportDBtoZip

        frmE.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' After editing, the login name is read again from msUsers so the welcome label shows any
    ''' rename.
    ''' </summary>
    Private Sub lblEditUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEditUser.Click
        If Not strUserID = "" Then
            Dim frmU As New frmUserEdit

            frmU.ShowDialog(Me)
            strUserLogin = msUsers(getUserCountByVector(strUserID)).strUserLogin
            lblUserWelcome.Text = "Здравствуйте, " & vbCrLf & strUserLogin & "!"
        End If
    End Sub

    ''' <summary>
    ''' A key press on a day cell acts like a left click.
    ''' </summary>
    Private Sub Day_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Day_Down(sender, True, e)
    End Sub

    ''' <summary>
    ''' Left click toggles a period-start record. Right click opens the comment dialog. Other
    ''' buttons do nothing.
    ''' </summary>
    Private Sub Day_mousedown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Day_Down(sender, True, e)
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Day_Down(sender, False, e)
        End If
    End Sub

    ''' <summary>
    ''' Blank cells (empty Value) are ignored, and so are all cells when nobody is logged in. The
    ''' cell Tag is the m_Cells index that FillGrid stored, and the date goes into the shared
    ''' CellDate field.
    ''' </summary>
    Private Sub Day_Down(ByVal sender As Object, ByVal blnLeftButton As Boolean, ByVal e As System.EventArgs)
        Dim Day As Cell = CType(sender, Cell)

        If (Not Day.Value = "") And blnLoginOk Then
            CellDate = m_Cells(Day.Tag).dtCellDate
        Else
            Exit Sub
        End If

        If blnLeftButton Then
            Dim drResult As OleDb.OleDbDataReader
            drResult = oledbCon.CommandReader("SELECT dtZikl FROM tblZikl WHERE intUserID = '" & strUserID _
                                                    & "' AND (dtZikl = CDate('" & CellDate & "'))")

            ' An existing record for this date is removed after confirmation. Otherwise the date
            ' is checked before it is added as a new start.
            If drResult.Read Then
                drResult.Close()
                If MsgBox("Вы действительно хотите удалить данные этого дня (" & CellDate & ")?", _
                          vbYesNo, "Удаление") = vbYes Then
                    oledbCon.CommandNonQuery("DELETE * FROM tblZikl WHERE ((intUserID =  '" & strUserID _
                                             & "') AND (dtZikl = CDate('" & CellDate & "')))")
                    VisibleDays_Changed(sender, e)
                End If
            Else
                drResult.Close()
                Dim dtDateBefore As Date = Nothing
                Dim dtDateAfter As Date = Nothing

                ' Finds the nearest earlier record. With none, a point 28 days before is used.
                drResult = oledbCon.CommandReader("SELECT TOP 1 dtZikl FROM tblZikl WHERE (intUserID = '" & strUserID _
                                       & "') AND (dtZikl < CDate('" & CellDate & "')) ORDER BY dtZikl Desc")

                If drResult.Read Then
                    dtDateBefore = CType(drResult("dtZikl"), Date)
                Else
                    dtDateBefore = CellDate.AddDays(-28)
                End If
                drResult.Close()

                ' Finds the nearest later record, defaulting to 28 days after.
                drResult = oledbCon.CommandReader("SELECT TOP 1 dtZikl FROM tblZikl WHERE (intUserID = '" & strUserID _
                                       & "') AND (dtZikl > CDate('" & CellDate & "')) ORDER BY dtZikl")

                If drResult.Read Then
                    dtDateAfter = CType(drResult("dtZikl"), Date)
                Else
                    dtDateAfter = CellDate.AddDays(28)
                End If
                drResult.Close()

                ' Both gaps must be at least intMinZiklDays. With no neighbouring records each gap
                ' is 28, so the check passes whenever intMinZiklDays is 28 or less.
                Dim blnMinZikl As Boolean = (DateDiff("d", dtDateBefore, CellDate) >= intMinZiklDays) And _
                                            (DateDiff("d", CellDate, dtDateAfter) >= intMinZiklDays)

                ' Future dates are refused even when the gaps are long enough.
                If blnMinZikl And CellDate <= Now.Date Then
                    If MsgBox("Вы действительно хотите установить этот день (" & CellDate & ") как день начала менструации?", _
                              vbYesNo, "Удаление") = vbYes Then
                        oledbCon.CommandNonQuery("INSERT INTO tblZikl (intUserID, dtZikl) VALUES ('" & strUserID _
                                          & "', CDate('" & CellDate & "'))")
                        VisibleDays_Changed(sender, e)
                    End If
                Else
                    ' Messages are checked in order: too close to the earlier record, then too
                    ' close to the later one, then a future date.
                    If DateDiff("d", dtDateBefore, CellDate) < intMinZiklDays Then
                        MsgBox("Этот день невозможно сохранить, т.к. от ближайшей ранней даты должно пройти не менее " _
                               & CStr(intMinZiklDays) & " дней!" & vbCrLf & "Выберите более позднюю дату.", _
                               MsgBoxStyle.Exclamation, "Ошибка сохранения")
                    ElseIf DateDiff("d", CellDate, dtDateAfter) < intMinZiklDays Then
                        MsgBox("Этот день невозможно сохранить, т.к. от ближайшей поздней даты должно быть не менее " _
                               & CStr(intMinZiklDays) & " дней!" & vbCrLf & "Выберите более раннюю дату.", _
                               MsgBoxStyle.Exclamation, "Ошибка сохранения")
                    Else
                        If CellDate > Now.Date Then
                            MsgBox("Этот день невозможно сохранить, т.к. он еще не наступил! Нельзя сохранять дни в будущем.", _
                                   MsgBoxStyle.Exclamation, "Ошибка сохранения")
                        Else
                            MsgBox("Этот день невозможно сохранить!", MsgBoxStyle.OkOnly)
                        End If
                    End If
                End If
            End If
        Else
            ' The comment dialog gets the date and intUserID. The connection is refreshed after it
            ' closes, and then the grids are refilled so the comment mark updates.
            Dim frmC As New frmComment

            frmC.dtDayDate = CellDate
            frmC.intUserID = intUserID
            frmC.ShowDialog(Me)

            oledbCon.RefreshConnection()

            VisibleDays_Changed(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' On hover, shows a tooltip with the day's comment and fills the status label with the date,
    ''' cycle day and day types.
    ''' </summary>
    Private Sub Day_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Day As Cell = CType(sender, Cell)
        Dim intI As Integer = 0, intIndexCell As Integer = 0

        If (Not Day.Value = "") And blnLoginOk Then
            intIndexCell = Day.Tag
            CellDate = m_Cells(intIndexCell).dtCellDate
            Dim pPositionCursor As System.Drawing.Point = Windows.Forms.Cursor.Position

            ' The tooltip needs both the cell's Comment flag and ckbComment.
            If m_Cells(intIndexCell).blnWhatIsDay(Array.IndexOf(m_Cells(intIndexCell).strWhatIsDay, "Comment")) And Me.ckbComment.Checked Then
                Dim strText As String = ""
                Dim strSQL As String = "SELECT txtComment FROM tblComment WHERE dtDayDate = Cdate('" & CellDate & "') and intUserID = '" & strUserID & "'"
                Dim drComment As System.Data.OleDb.OleDbDataReader = oledbCon.CommandReader(strSQL)

                If drComment.Read Then
                    strText = drComment("txtComment")
                End If

                drComment.Close()


                ' The stored text is passed through CryptUserData with the user ID before display.
                ' It is cut to 500 characters plus " ...", then wrapped at 80 by FormatStrVbCrlf.
                ' Text that is empty or only spaces shows no hint.
                strText = CryptUserData(strText, strUserID, False)
                If Not Len(strText) <= 500 Then
                    strText = Mid$(strText, 1, 500) & " ..."
                End If

                Dim strNewText As String = FormatStrVbCrlf(strText, 80)
                If Not Trim(strNewText) = "" Then
                    ToolTipController1.ShowHint(strNewText, pPositionCursor)
                End If
            End If

            lblStatusDay.Text = DateValue(CellDate)

            If blnLoginOk Then
                lblStatusDay.Text = lblStatusDay.Text & " - " & m_Cells(intIndexCell).intZiklDay & " день цикла"

                ' Any set flag clears blnNoMark, including flags with no phrase here, such as
                ' BadDay, BabyDay or Comment. So a day with only a comment gets neither a phrase
                ' nor the 50-on-50 suffix.
                Dim blnNoMark As Boolean = True
                Dim strComparison As String
                For intI = 0 To UBound(m_Cells(intIndexCell).blnWhatIsDay)
                    If m_Cells(intIndexCell).blnWhatIsDay(intI) Then
                        blnNoMark = False
                        strComparison = m_Cells(intIndexCell).strWhatIsDay(intI)

                        If strComparison = "FirstFutureDay" Then
                            lblStatusDay.Text = lblStatusDay.Text & " - предполагаемый день цикла."
                        ElseIf strComparison = "FirstDay" Then
                            lblStatusDay.Text = lblStatusDay.Text & " - первый день менструального цикла."
                        ElseIf strComparison = "FreeSex" Then
                            lblStatusDay.Text = lblStatusDay.Text & " - день безопасного секса."
                        ElseIf strComparison = "BoyDay" Then
                            lblStatusDay.Text = lblStatusDay.Text & " - день зачатия мальчика."
                        ElseIf strComparison = "GirlDay" Then
                            lblStatusDay.Text = lblStatusDay.Text & " - день зачатия девочки."
                        ElseIf strComparison = "OvulaziaDay" Then
                            lblStatusDay.Text = lblStatusDay.Text & " - день овуляции."
                        End If
                    End If
                Next intI

                If blnNoMark Then
                    lblStatusDay.Text = lblStatusDay.Text & " - условно безопасный день (50 на 50)."
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the default status text and hides any tooltip.
    ''' </summary>
    Private Sub Day_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        lblStatusDay.Text = "Статус текущего дня"

        ToolTipController1.HideHint()
    End Sub

    ''' <summary>
    ''' Saves the current user's settings before switching. A non-empty auto-login ID replaces
    ''' strUserID and logs in directly when its profile index is above 0. Otherwise the login dialog
    ''' runs, and its outcome is read back from blnLoginOk and strUserID.
    ''' </summary>
    Private Sub LoginUser()
        SaveUserSettings()

        Dim strAutologinUser As String = isAutoLogin()
        If Not strAutologinUser = "" Then
            strUserID = strAutologinUser
        End If

        If Not strAutologinUser = "" And Not strUserID = "" _
            And getUserCountByVector(strUserID) > 0 Then
            blnLoginOk = True
            strUserLogin = msUsers(getUserCountByVector(strUserID)).strUserLogin
        Else
            Dim frmX As New frmUserLogin

            frmX.ShowDialog(Me)

            If Not frmX.cmbUserName1.Text = "" And Not frmX.txtPassword1.Text = "" And blnLoginOk Then
                strUserLogin = msUsers(getUserCountByVector(strUserID)).strUserLogin
            End If
        End If
        ' On success, fills the nine grids from the selected month with the year rolling over,
        ' then loads the user's settings and marks, and enables the option frames. On failure,
        ' shows the no-user panel and refills the grids without marks.
        If blnLoginOk And Not strUserID = "" Then
            Dim intMonth As Short = cmbMonth.SelectedIndex + 1
            Dim intYear As Short = nmudYears.Value
            Dim intI As Short

            For intI = 0 To 8
                If intMonth > 12 Then
                    intMonth = 1
                    intYear = intYear + 1
                End If

                FillGrid(intI, intMonth, intYear)

                intMonth = intMonth + 1
            Next intI

            LoadUserSettings()

            InitUser()

            pnlnoUser.Visible = False

            tfrPeriod.Enabled = True
            tfrImages.Enabled = True
        Else
            pnlnoUser.Visible = True
            lblUserWelcome.Text = "Пользователь не определен"
            VisibleDays_Changed(Nothing, Nothing)
        End If
    End Sub

End Class
