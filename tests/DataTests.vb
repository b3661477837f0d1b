Imports System.IO.Compression

''' <summary>Export to and import from a WCA archive, import of a previous version's database, and the links.</summary>
<Collection("ui")>
Public Class DataTests

    ''' <summary>
    ''' The handler is queued before the menu click because the poll timer only applies handlers
    ''' already queued when a dialog shows. The handler checks that the menu used preselected the
    ''' matching source (archive or database file), then types the path and imports.
    ''' </summary>
    Private Sub Import(ByVal file As String, ByVal fromZip As Boolean, ByVal frm As frmCalendar)
        OnForm(Of frmDataBaseImport)(Sub(f)
                                         Assert.Equal(fromZip, f.rdbImportZip.Checked)
                                         Assert.Equal(Not fromZip, f.rdbImportBase.Checked)
                                         f.txtFileName.Text = file
                                         f.btnImport.PerformClick()
                                         ' A refused import leaves the dialog open, so Cancel
                                         ' closes it.
                                         If f.Visible Then f.btnCancel.PerformClick()
                                     End Sub)
        If fromZip Then frm.MenuImportZip.PerformClick() Else frm.MenuImport.PerformClick()
        Settle()
    End Sub

    <Fact>
    Public Sub ExportThenImportGivesBackDaysAndComments()
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Анна", "1", True)
        ' The two days are 40 and 10 days back, so they are 30 days apart. That puts day2 in
        ' day1's month or the next, and both stay on the grids shown from day1's month.
        Dim day1 As Date = Date.Today.AddDays(-40), day2 As Date = Date.Today.AddDays(-10)
        ShowFrom(frm, day1)
        MarkDays(frm, day1)
        ' The comment is stored encrypted for the user (True); the check after the import decrypts
        ' it with False.
        oledbCon.Command("INSERT INTO tblComment (intUserID, dtDayDate, txtComment) VALUES (?, ?, ?)", strUserID, day1, CryptUserData("до", strUserID, True)).ExecuteNonQuery()

        Dim archive As String = Path.Combine(strDBPath, "backup.wca")
        OnForm(Of frmExportDBtoZip)(Sub(f)
                                        f.txtFileName.Text = archive
                                        f.btnExport.PerformClick()
                                    End Sub)
        frm.MenuExportToZIP.PerformClick()
        Settle()
        Using zip As ZipArchive = ZipFile.OpenRead(archive)
            ' The archive holds exactly two entries, the database and then the profile file.
            Assert.Equal({"calendar.dat", strProfileFile}, zip.Entries.Select(Function(z) z.Name).ToArray())
        End Using

        ' These changes come after the export, so the import must undo them: day2 is marked (its
        ' cell turns red) and every comment is overwritten.
        MarkDays(frm, day2)
        oledbCon.CommandNonQuery("UPDATE tblComment SET txtComment = 'x'")
        Assert.Equal(Color.Red, DayCell(frm, day2).BackColor)
        ' Importing replaces the data with the archive's. Day2 loses its mark and its row, day1
        ' keeps its one row, the comment decrypts to its exported text, and the user, present in
        ' the archive, stays signed in.
        Import(archive, True, frm)
        Assert.NotEqual(Color.Red, DayCell(frm, day2).BackColor)
        Assert.Equal(0, CInt(Scalar("SELECT count(*) FROM tblZikl WHERE dtZikl = ?", day2)))
        Assert.Equal(1, CInt(Scalar("SELECT count(*) FROM tblZikl WHERE dtZikl = ?", day1)))
        Assert.Equal("до", CryptUserData(CStr(Scalar("SELECT txtComment FROM tblComment")), strUserID, False))
        Assert.True(blnLoginOk)

        ' An archive without the signed-in user signs her out.
        Dim other As String = Path.Combine(strDBPath, "other.wca")
        ' The archive is built by hand from an empty profile entry and a copy of the current
        ' database.
        Using zip As New ZipArchive(File.Create(other), ZipArchiveMode.Create)
            zip.CreateEntry(strProfileFile).Open().Close()
            ' calendar.dat is still open through the program's connection, so it is read while
            ' allowing others' writes.
            Using src As New FileStream(Path.Combine(strDBPath, "calendar.dat"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite), dst As Stream = zip.CreateEntry("calendar.dat").Open()
                src.CopyTo(dst)
            End Using
        End Using
        Import(other, True, frm)
        Assert.Equal("", strUserID)
        Assert.False(blnLoginOk)
        Assert.True(frm.pnlnoUser.Visible)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ImportOfOldDatabaseAddsMissingRowsAndRefusesOtherFiles()
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Анна", "1", True)
        Dim anna As String = strUserID, day1 As Date = Date.Today.AddDays(-30)
        Dim oldFile As String = Path.Combine(strDBPath, "old.dat")
        ' The copy is the database to import, and the rows below are added to the copy alone.
        File.Copy(Path.Combine(strDBPath, "calendar.dat"), oldFile)
        Dim old As New SQLConnection
        old.Connection("PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & oldFile & ";Jet OLEDB:Database Password=<db-password>", False)
        ' The copy gets a cycle day for Anna and a profile for a second user ID; the current
        ' database has neither.
        old.Command("INSERT INTO tblZikl (intUserID, dtZikl) VALUES (?, ?)", anna, day1).ExecuteNonQuery()
        old.Command("INSERT INTO tbluserprofile (intUserID, intZikl) VALUES (?, ?)", "старый", 30).ExecuteNonQuery()
        old.CloseConnection()

        Dim notDb As String = Path.Combine(strDBPath, "note.dat")
        ' A text file with the database extension must be refused, with the same message, from
        ' both import modes.
        File.WriteAllText(notDb, "не база данных")
        Import(notDb, False, frm)
        Assert.Contains("не является базой данных", Messages.Last())
        Import(notDb, True, frm)
        Assert.Contains("не является базой данных", Messages.Last())

        ShowFrom(frm, day1)
        ' Importing the database file adds only what is missing: tblZikl goes from 0 to 1 row,
        ' tbluserprofile from 1 to 2, and day1 turns red.
        Import(oldFile, False, frm)
        Assert.Equal(1, CInt(Scalar("SELECT count(*) FROM tblZikl")))
        Assert.Equal(2, CInt(Scalar("SELECT count(*) FROM tbluserprofile")))
        Assert.Equal(Color.Red, DayCell(frm, day1).BackColor)
        ' A second import of the same file adds no duplicate cycle day.
        Import(oldFile, False, frm)
        Assert.Equal(1, CInt(Scalar("SELECT count(*) FROM tblZikl")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub AboutHelpSiteAndUpdateReachTheOpener()
        NewDataFolder()
        Dim frm As frmCalendar = StartSignedOut()
        ' Console output is captured, because each opened target shows there as an "open: " line.
        ' It is restored in Finally so that a failed step cannot leave later tests writing into
        ' this writer.
        Dim out As New StringWriter, stdout As TextWriter = Console.Out
        Console.SetOut(out)
        Try
            OnForm(Of frmAbout)(Sub(f)
                                    Assert.Equal("Версия 1.1.0 beta", f.labelVersion.Text)
                                    Assert.NotNull(f.PictureBox1.BackgroundImage)
                                    ' LinkLabel raises LinkClicked from its protected
                                    ' OnLinkClicked, so reflection calls it with each label's
                                    ' first link.
                                    For Each l As LinkLabel In {f.LnkCheckVersion, f.LnkSite, f.LnkMail}
                                        Run(l, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(l.Links(0)))
                                    Next
                                    f.Button1.PerformClick()
                                End Sub)
            ' By the expected list, F2 opens the about dialog and its three links come first. F1,
            ' MenuHelp and Tool5 each then open the help file, followed by the site and update
            ' menus.
            PressKey(frm, Keys.F2)
            PressKey(frm, Keys.F1)
            frm.MenuHelp.PerformClick()
            frm.Tool5.PerformClick()
            frm.MenuSite.PerformClick()
            frm.MenuUpdate.PerformClick()
        Finally
            Console.SetOut(stdout)
        End Try
        Dim v As String = "1.1.0"
        ' The output is split on either line ending with empty entries dropped, so exactly eight
        ' opens must match in order.
        Assert.Equal({"open: http://www.calendar-author.example/programming/index.asp?cont=checkversion&program=wcalendar&version=" & v,
                      "open: http://www.calendar-author.example/programming",
                      "open: mailto:author@calendar-author.example",
                      "open: WomenCalendar_v1.1_help.chm", "open: WomenCalendar_v1.1_help.chm", "open: WomenCalendar_v1.1_help.chm",
                      "open: http://www.program-site.example/programming",
                      "open: http://www.program-site.example/programming/index.asp?cont=checkversion&program=wcalendar&version=" & v},
                     out.ToString().Split({vbLf, vbCrLf}, StringSplitOptions.RemoveEmptyEntries))
        ' The help file that is opened must exist in the program's build output, found relative to
        ' the program's assembly.
        Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(frmCalendar).Assembly.Location), "../../../../src/bin/Debug/net48/WomenCalendar_v1.1_help.chm")))
        frm.Close()
    End Sub
End Class
