Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Imports the data from a WCA archive, or adds the rows of a previous version's calendar.dat.
''' </summary>
Public Class frmDataBaseImport
    Inherits System.Windows.Forms.Form

    Friend WithEvents rdbImportZip As New System.Windows.Forms.RadioButton
    Friend WithEvents rdbImportBase As New System.Windows.Forms.RadioButton
    Friend WithEvents txtFileName As New System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As New System.Windows.Forms.Button
    Friend WithEvents btnImport As New System.Windows.Forms.Button
    Friend WithEvents btnCancel As New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.rdbImportZip.Location = New System.Drawing.Point(8, 8)
        Me.rdbImportZip.Size = New System.Drawing.Size(360, 20)
        Me.rdbImportZip.Text = "Импорт базы данных из WCA-архива"
        Me.rdbImportBase.Location = New System.Drawing.Point(8, 28)
        Me.rdbImportBase.Size = New System.Drawing.Size(360, 20)
        Me.rdbImportBase.Text = "Импорт базы данных предыдущей версии"
        Me.txtFileName.Location = New System.Drawing.Point(8, 56)
        Me.txtFileName.Size = New System.Drawing.Size(280, 21)
        Me.btnBrowse.Location = New System.Drawing.Point(296, 54)
        Me.btnBrowse.Size = New System.Drawing.Size(72, 24)
        Me.btnBrowse.Text = "Обзор..."
        Me.btnImport.Location = New System.Drawing.Point(192, 88)
        Me.btnImport.Size = New System.Drawing.Size(96, 24)
        Me.btnImport.Text = "Импорт"
        Me.btnCancel.Location = New System.Drawing.Point(296, 88)
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.Text = "Отмена"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbImportZip, Me.rdbImportBase, Me.txtFileName, Me.btnBrowse, Me.btnImport, Me.btnCancel})
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(376, 120)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Импорт данных"
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlgOpen As New System.Windows.Forms.OpenFileDialog
        ' The filter follows the option checked when Browse is pressed; btnImport_Click reads the
        ' option again, so changing it afterwards runs the other import on the same file.
        If rdbImportZip.Checked Then dlgOpen.Filter = "WCA-архив (*.wca)|*.wca" Else dlgOpen.Filter = "База данных (calendar.dat)|*.dat"
        If dlgOpen.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then txtFileName.Text = dlgOpen.FileName
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        ' A path that names no file ends the click silently, with no message.
        If Not File.Exists(txtFileName.Text) Then Exit Sub
        Try
            ' Any exception from either import ends up in the Catch below, and the form then stays
            ' open for another try.
            If rdbImportZip.Checked Then ImportZip() Else ImportBase()
        Catch ex As Exception
            MsgBox("Файл " & txtFileName.Text & " не является базой данных программы или WCA-архивом. Данные не изменены.", MsgBoxStyle.Critical, "Ошибка импорта")
            Exit Sub
        End Try
        MsgBox("Импорт данных завершен.", MsgBoxStyle.Information, "Импорт")
        Me.Close()
    End Sub

    ''' <summary>Opens a database file and checks that it holds the program's tables.</summary>
    Private Function OpenBase(ByVal strFile As String) As SQLConnection
        OpenBase = New SQLConnection
        OpenBase.Connection("PROVIDER=Microsoft.Jet.OLEDB.4.0;DATA SOURCE=" & strFile & ";Jet OLEDB:Database Password=<db-password>", False)
        ' Each query fails and throws when its table is missing, so a file without all three
        ' tables is rejected before any data is read from it.
        For Each strTable As String In New String() {"tblZikl", "tblComment", "tbluserprofile"}
            OpenBase.CommandReader("SELECT count(*) FROM " & strTable).Close()
        Next
    End Function

    Private Sub ImportZip()
        ' A fresh folder under a random name, so the extracted files never meet older ones and
        ' ExtractToFile, which does not overwrite, cannot fail on a name clash.
        Dim strTemp As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strTemp)
        Try
            Using zipArchive As ZipArchive = ZipFile.OpenRead(txtFileName.Text)
                ' GetEntry gives Nothing for an entry the archive lacks, so a missing calendar.dat
                ' or profile file throws here and is reported as a bad archive.
                zipArchive.GetEntry("calendar.dat").ExtractToFile(Path.Combine(strTemp, "calendar.dat"))
                zipArchive.GetEntry(strProfileFile).ExtractToFile(Path.Combine(strTemp, strProfileFile))
            End Using
            ' The extracted database is checked for the three tables before the live one is
            ' touched; a failure here leaves calendar.dat and the profile file as they were.
            OpenBase(Path.Combine(strTemp, "calendar.dat")).CloseConnection()
            ' The main connection is closed so the live calendar.dat is not held open while it is
            ' overwritten; the Finally reopens it on success and failure alike.
            oledbCon.CloseConnection()
            File.Copy(Path.Combine(strTemp, "calendar.dat"), Path.Combine(strDBPath, "calendar.dat"), True)
            File.Copy(Path.Combine(strTemp, strProfileFile), Path.Combine(strDBPath, strProfileFile), True)
        Finally
            Directory.Delete(strTemp, True)
            oledbCon.RefreshConnection()
        End Try
        ' msUsers is rebuilt from the copied profile file; if the signed-in user's id is not in
        ' it, strUserID is cleared below.
        readUserProfiles()
        If getUserCountByVector(strUserID) = 0 Then strUserID = ""
    End Sub

    Private Sub ImportBase()
        Dim oldCon As SQLConnection = OpenBase(txtFileName.Text)
        Dim drOld As System.Data.OleDb.OleDbDataReader
        Try
            ' Merges rather than replaces: an old row is added only when the current base has none
            ' with the same user and date, e.g. old rows (A, 1 March) and (A, 29 March) against a
            ' current (A, 1 March) add only 29 March.
            drOld = oldCon.CommandReader("SELECT intUserID, dtZikl FROM tblZikl")
            Do While drOld.Read
                If oledbCon.Command("SELECT count(*) FROM tblZikl WHERE intUserID = ? AND dtZikl = ?", drOld("intUserID"), drOld("dtZikl")).ExecuteScalar() = 0 Then
                    oledbCon.Command("INSERT INTO tblZikl (intUserID, dtZikl) VALUES (?, ?)", drOld("intUserID"), drOld("dtZikl")).ExecuteNonQuery()
                End If
            Loop
            drOld.Close()
            drOld = oldCon.CommandReader("SELECT intUserID, dtDayDate, txtComment FROM tblComment")
            Do While drOld.Read
                ' Comments are copied still encrypted; the key comes from the user id, which is
                ' copied unchanged, so they decrypt as before. A day that already has a comment
                ' keeps it.
                If oledbCon.Command("SELECT count(*) FROM tblComment WHERE intUserID = ? AND dtDayDate = ?", drOld("intUserID"), drOld("dtDayDate")).ExecuteScalar() = 0 Then
                    oledbCon.Command("INSERT INTO tblComment (intUserID, dtDayDate, txtComment) VALUES (?, ?, ?)", drOld("intUserID"), drOld("dtDayDate"), drOld("txtComment")).ExecuteNonQuery()
                End If
            Loop
            drOld.Close()
            drOld = oldCon.CommandReader("SELECT intUserID, intZikl FROM tbluserprofile")
            Do While drOld.Read
                ' One profile per user id: a user already present keeps the current intZikl.
                If oledbCon.Command("SELECT count(*) FROM tbluserprofile WHERE intUserID = ?", drOld("intUserID")).ExecuteScalar() = 0 Then
                    oledbCon.Command("INSERT INTO tbluserprofile (intUserID, intZikl) VALUES (?, ?)", drOld("intUserID"), drOld("intZikl")).ExecuteNonQuery()
                End If
            Loop
            drOld.Close()
        Finally
            ' Runs on success and on failure alike, so the old file's connection is closed before
            ' the result is reported.
            oldCon.CloseConnection()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
