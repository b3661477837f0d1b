''' <summary>The main window: marks, predictions, statistics, navigation, layout, settings.</summary>
<Collection("ui")>
Public Class CalendarTests

    ''' <summary>
    ''' D1 lies 65 days back, and D2 and D3 follow it by 30 and then 29 days, so D3 is six days ago.
    ''' That makes today day 7 of the last cycle and puts all three marks inside the three months
    ''' that StartMarked shows.
    ''' </summary>
    Private ReadOnly D1 As Date = Date.Today.AddDays(-65)
    Private ReadOnly D2 As Date = D1.AddDays(30)
    Private ReadOnly D3 As Date = D2.AddDays(29)

    ''' <summary>
    ''' Starts from an empty data folder, signs in a first user and shows the months from three
    ''' months back. It then marks D1, D2 and D3, which the tests below build on. The third argument
    ''' True is passed on each user's first start in these tests and left out when that user comes
    ''' back.
    ''' </summary>
    Private Function StartMarked() As frmCalendar
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Анна", "1", True)
        ShowFrom(frm, Date.Today.AddMonths(-3))
        MarkDays(frm, D1, D2, D3)
        Return frm
    End Function

    <Fact>
    Public Sub MarkedDaysArePaintedPredictedAndCountedAfterRestart()
        Dim frm As frmCalendar = StartMarked()
        ' One row is stored for each of the three marks.
        Assert.Equal(3, CInt(Scalar("SELECT count(*) FROM tblZikl WHERE intUserID = ?", strUserID)))
        ' The checks run twice: first on the window that made the marks, then on a window opened
        ' after closing and signing in again, so the second pass must get its colors and labels
        ' from the stored data.
        For i As Integer = 1 To 2
            Assert.Equal(Color.Red, DayCell(frm, D1).BackColor)
            Assert.Equal(Color.Red, DayCell(frm, D3).BackColor)
            ' Automatic length: the average of 30 and 29 days, rounded to even; ovulation 15 days before.
            Assert.Equal(Color.Magenta, DayCell(frm, D3.AddDays(30)).BackColor)
            ' The second predicted start comes one more 30-day length after the first.
            Assert.Equal(Color.Magenta, DayCell(frm, D3.AddDays(60)).BackColor)
            Assert.Equal(Color.FromArgb(255, 255, 255, 100), DayCell(frm, D3.AddDays(30 - 15)).BackColor)
            Assert.Equal(Color.LightGreen, DayCell(frm, D3.AddDays(2)).BackColor)
            Assert.Equal(Color.Yellow, DayCell(frm, D3.AddDays(7)).BackColor)
            Assert.NotNull(DayCell(frm, D3.AddDays(-2)).BackgroundImage)
            ' Of the two lengths, 30 is the maximum and 29 the minimum, and their average rounds
            ' to 30.
            Assert.Equal("Максимальный период - 30 дней.", frm.lblMaxZikl.Text)
            Assert.Equal("Минимальный период - 29 дней.", frm.lblMinZikl.Text)
            Assert.Equal("Ваш средний период - 30 дней.", frm.lblMidZikl.Text)
            ' D3 counts as day 1, so today, six days later, is day 7.
            Assert.Equal("У Вас сейчас 7-й день периода.", frm.lblDayZikl.Text)
            Assert.True(frm.rdbtnAuto.Checked)
            frm.Close()
            blnLoginOk = False
            frm = StartCalendar("Анна", "1")
            ShowFrom(frm, Date.Today.AddMonths(-3))
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub ClickRefusesNearOrFutureDaysAndUnmarksAfterYes()
        Dim frm As frmCalendar = StartMarked()
        ' Each refused click meets a different rule. D3+10 is only 10 days after the last mark,
        ' and D1-10 only 10 days before the first, both under 21. D3+40 is 40 days after D3, so it
        ' passes the spacing rule but lies in the future.
        ClickDay(frm, D3.AddDays(10))
        Assert.Contains("от ближайшей ранней даты должно пройти не менее 21 дней", Messages.Last())
        ClickDay(frm, D1.AddDays(-10))
        Assert.Contains("от ближайшей поздней даты должно быть не менее 21 дней", Messages.Last())
        ClickDay(frm, D3.AddDays(40))
        Assert.Contains("он еще не наступил", Messages.Last())
        ' None of the refused clicks stored a row.
        Assert.Equal(3, CInt(Scalar("SELECT count(*) FROM tblZikl")))

        ' Clicking a marked day asks before removing it. The queued No keeps D2 marked, and the
        ' queued Yes removes its row.
        Reply(DialogResult.No)
        ClickDay(frm, D2)
        Assert.Equal(Color.Red, DayCell(frm, D2).BackColor)
        Reply(DialogResult.Yes)
        ClickDay(frm, D2)
        Assert.Contains("удалить данные этого дня", Messages.Last())
        Assert.Equal(0, CInt(Scalar("SELECT count(*) FROM tblZikl WHERE dtZikl = ?", D2)))
        Assert.NotEqual(Color.Red, DayCell(frm, D2).BackColor)
        ' With D2 gone, only D1 and D3 remain, 59 days apart, and the maximum label is left empty.
        Assert.Equal("", frm.lblMaxZikl.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub LegendBoxesHideMarksAndAreSavedPerUser()
        Dim frm As frmCalendar = StartMarked()
        ' Run is given OnClick by name, and the box acts as on a user click. First-day marks lose
        ' their red, and the choice is stored as false for this user.
        Run(frm.ckbFirstDay, "OnClick", EventArgs.Empty)
        Assert.NotEqual(Color.Red, DayCell(frm, D1).BackColor)
        Assert.False(CBool(Scalar("SELECT blnFirstDay FROM tbluserprofile WHERE intUserID = ?", strUserID)))

        ' Turning the blood-days box off disables its group and blanks the predicted start at
        ' D3+30. Setting Checked back in code enables the group again.
        Run(frm.ckbBloodDays, "OnClick", EventArgs.Empty)
        Assert.False(frm.grbxBloodDays.Enabled)
        Assert.Equal(Color.White, DayCell(frm, D3.AddDays(30)).BackColor)
        frm.ckbBloodDays.Checked = True
        Assert.True(frm.grbxBloodDays.Enabled)
        frm.Close()

        ' Another user has the boxes as the window shows them by default.
        frm = StartCalendar("Вера", "2", True)
        Assert.True(frm.ckbFirstDay.Checked)
        ShowFrom(frm, Date.Today.AddMonths(-3))
        ' Вера has no marks, so D3 stays white and no cycle day shows.
        Assert.Equal(Color.White, DayCell(frm, D3).BackColor)
        Assert.Equal("", frm.lblDayZikl.Text)
        frm.Close()
        blnLoginOk = False
        ' Анна's unchecked box comes back from her profile.
        frm = StartCalendar("Анна", "1")
        Assert.False(frm.ckbFirstDay.Checked)
        frm.Close()
    End Sub

    <Fact>
    Public Sub FixedCycleLengthMovesPredictionsAndIsSaved()
        Dim frm As frmCalendar = StartMarked()
        ' A fixed 33-day length is stored in the profile and moves the predicted start from D3+30
        ' to D3+33. Switching back to automatic stores 0, and the prediction returns to the 30-day
        ' average.
        frm.rdbtnPeriod.Checked = True
        frm.nmudZikl.Value = 33
        Assert.Equal(33, CInt(Scalar("SELECT intZikl FROM tbluserprofile WHERE intUserID = ?", strUserID)))
        Assert.Equal(Color.Magenta, DayCell(frm, D3.AddDays(33)).BackColor)
        Assert.NotEqual(Color.Magenta, DayCell(frm, D3.AddDays(30)).BackColor)
        frm.rdbtnAuto.Checked = True
        Assert.Equal(0, CInt(Scalar("SELECT intZikl FROM tbluserprofile WHERE intUserID = ?", strUserID)))
        Assert.Equal(Color.Magenta, DayCell(frm, D3.AddDays(30)).BackColor)
        frm.Close()
    End Sub

    <Fact>
    Public Sub HoverShowsDateCycleDayAndKindOfDay()
        Dim frm As frmCalendar = StartMarked()
        ShowFrom(frm, D3)
        HoverDay(frm, D3)
        ' D3 itself is cycle day 1, so D3+7 is day 8. D3+30, the predicted start, shows as day 1
        ' of a predicted cycle.
        Assert.Equal(DateValue(D3) & " - 1 день цикла - первый день менструального цикла.", frm.lblStatusDay.Text)
        HoverDay(frm, D3.AddDays(7))
        Assert.Equal(DateValue(D3.AddDays(7)) & " - 8 день цикла - условно безопасный день (50 на 50).", frm.lblStatusDay.Text)
        HoverDay(frm, D3.AddDays(30))
        Assert.EndsWith(" - 1 день цикла - предполагаемый день цикла.", frm.lblStatusDay.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub NavigationByKeysToolbarAndToday()
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Анна", "1", True)
        Dim first As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
        ' Insert steps back one month and Delete steps forward one. cmbMonth indexes months from
        ' zero, so month m has index m - 1.
        PressKey(frm, Keys.Insert)
        Assert.Equal(first.AddMonths(-1).Month - 1, frm.cmbMonth.SelectedIndex)
        Assert.Equal(first.AddMonths(-1).Year, CInt(frm.nmudYears.Value))
        Assert.StartsWith("Текущий период: " & MonthName(first.AddMonths(-1).Month), frm.lblCurrentPeriod.Text)
        PressKey(frm, Keys.Delete)
        frm.btnNextMonth.PerformClick()
        Assert.Equal(first.AddMonths(1).Month - 1, frm.cmbMonth.SelectedIndex)
        Assert.Equal(first.AddMonths(1).Year, CInt(frm.nmudYears.Value))
        ' The first grid's fixed header row names the month it shows and that month's year.
        Assert.Equal(MonthName(first.AddMonths(1).Month) & " " & first.AddMonths(1).Year, CType(CType(Member(frm, "m_grid"), Xceed.Grid.GridControl())(0).FixedHeaderRows(0), Xceed.Grid.TextRow).Text)

        ' Today brings today into view and blinks it.
        PressKey(frm, Keys.F5)
        ' F5 moves the view back so that it starts a month before the current one, and it starts
        ' Timer1 for the blink. Once the timer stops, today's text is SteelBlue.
        Assert.Equal(first.AddMonths(-1).Month - 1, frm.cmbMonth.SelectedIndex)
        Assert.True(frm.Timer1.Enabled)
        Pump(Function() Not frm.Timer1.Enabled)
        Assert.Equal(Color.SteelBlue, DayCell(frm, Date.Today).ForeColor)
        frm.Close()
    End Sub

    <Fact>
    Public Sub LayoutFollowsWindowSize()
        NewDataFolder()
        Dim frm As frmCalendar = StartSignedOut()
        Dim grids As Xceed.Grid.GridControl() = CType(Member(frm, "m_grid"), Xceed.Grid.GridControl())
        ' Each case gives a window size, the number of grids that should show and the left edge of
        ' the sixth grid. Four grids show at 1000 by 700, six at 1000 by 900 or 1200 by 700, and
        ' nine at 1200 by 900.
        For Each c In {New With {.W = 1000, .H = 700, .N = 4, .Left5 = 0}, New With {.W = 1000, .H = 900, .N = 6, .Left5 = 282},
                       New With {.W = 1200, .H = 700, .N = 6, .Left5 = 559}, New With {.W = 1200, .H = 900, .N = 9, .Left5 = 559}}
            frm.Size = New Size(c.W, c.H)
            ' DoEvents lets the resize lay out the grids before they are counted.
            Application.DoEvents()
            Assert.Equal(c.N, grids.Count(Function(g) g IsNot Nothing AndAlso g.Visible))
            ' The sixth grid's position is checked only when more than four grids show.
            If c.N > 4 Then Assert.Equal(c.Left5, grids(5).Left)
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub WindowAndFramesAreSavedOnExitAndRestoredAtSignIn()
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Анна", "1", True)
        frm.Bounds = New Rectangle(30, 40, 1100, 850)
        frm.tfrStat.IsExpanded = False
        ' F10 closes the window. What it saves is read back when Анна signs in again: the 1100 by
        ' 850 size, the collapsed statistics frame and, at that size, nine grids.
        PressKey(frm, Keys.F10)
        Assert.True(frm.IsDisposed)

        blnLoginOk = False
        frm = StartCalendar("Анна", "1")
        Assert.Equal(New Size(1100, 850), frm.Size)
        Assert.False(frm.tfrStat.IsExpanded)
        Assert.True(frm.tfrImages.IsExpanded)
        Assert.Equal(9, CType(Member(frm, "m_grid"), Xceed.Grid.GridControl()).Count(Function(g) g IsNot Nothing AndAlso g.Visible))
        ' Tool6 closes the window as well.
        frm.Tool6.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub
End Class
