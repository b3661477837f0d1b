Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Writes calendar.dat and the users' profile file into a WCA archive (a zip file).
''' </summary>
Public Class frmExportDBtoZip
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtFileName As New System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As New System.Windows.Forms.Button
    Friend WithEvents btnExport As New System.Windows.Forms.Button
    Friend WithEvents btnCancel As New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.txtFileName.Location = New System.Drawing.Point(8, 12)
        Me.txtFileName.Size = New System.Drawing.Size(280, 21)
        Me.btnBrowse.Location = New System.Drawing.Point(296, 10)
        Me.btnBrowse.Size = New System.Drawing.Size(72, 24)
        Me.btnBrowse.Text = "Обзор..."
        Me.btnExport.Location = New System.Drawing.Point(192, 44)
        Me.btnExport.Size = New System.Drawing.Size(96, 24)
        Me.btnExport.Text = "Экспорт"
        Me.btnCancel.Location = New System.Drawing.Point(296, 44)
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.Text = "Отмена"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtFileName, Me.btnBrowse, Me.btnExport, Me.btnCancel})
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(376, 76)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Экспорт базы данных в WCA-архив"
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlgSave As New System.Windows.Forms.SaveFileDialog
        dlgSave.Filter = "WCA-архив (*.wca)|*.wca"
        If dlgSave.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then txtFileName.Text = dlgSave.FileName
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' Only a blank name is refused; the path is not checked further, and File.Create replaces
        ' an existing file.
        If Trim(txtFileName.Text) = "" Then Exit Sub
        ' The archive owns the file stream and closes it when disposed; the entries are written to
        ' the file by the time the Using block ends.
        Using zipArchive As New ZipArchive(File.Create(txtFileName.Text), ZipArchiveMode.Create)
            ' The same two names that ImportZip reads back from an archive.
            For Each strName As String In New String() {"calendar.dat", strProfileFile}
                ' A missing file is skipped, so the archive can lack an entry; ImportZip, which
                ' needs both, then fails on such an archive.
                If File.Exists(Path.Combine(strDBPath, strName)) Then
                    ' FileShare.ReadWrite lets the file be read while another handle, such as the
                    ' program's own database connection, may still have it open for writing.
                    Using fsSource As New FileStream(Path.Combine(strDBPath, strName), FileMode.Open, FileAccess.Read, FileShare.ReadWrite), _
                          zipEntry As Stream = zipArchive.CreateEntry(strName).Open()
                        ' Each entry's stream is closed at End Using before the next entry is
                        ' created, since a ZipArchive in Create mode allows only one open entry at
                        ' a time.
                        fsSource.CopyTo(zipEntry)
                    End Using
                End If
            Next
        End Using
        MsgBox("Данные сохранены в архив " & txtFileName.Text, MsgBoxStyle.Information, "Экспорт завершен")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
