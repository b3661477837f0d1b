''' <summary>
''' The comment of one day of the signed-in user, stored encrypted in tblComment.
''' </summary>
Public Class frmComment
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The day whose comment is shown and saved; the caller sets it before showing the form, since
    ''' Load reads it at once and every query matches it against dtDayDate.
    ''' </summary>
    Public dtDayDate As Date
    Public intUserID As Int16

    ''' <summary>
    ''' The decrypted comment found at load, or "" when the day has none; btnSave_Click compares the
    ''' edited text with it to choose between insert, update and no write.
    ''' </summary>
    Private strOldComment As String = ""

    Friend WithEvents lblDay As New System.Windows.Forms.Label
    Friend WithEvents txtComment As New System.Windows.Forms.TextBox
    Friend WithEvents btnSave As New System.Windows.Forms.Button
    Friend WithEvents btnCancel As New System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.lblDay.Location = New System.Drawing.Point(8, 8)
        Me.lblDay.Size = New System.Drawing.Size(360, 16)
        Me.txtComment.Location = New System.Drawing.Point(8, 28)
        Me.txtComment.Size = New System.Drawing.Size(360, 160)
        Me.txtComment.Multiline = True
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.btnSave.Location = New System.Drawing.Point(192, 196)
        Me.btnSave.Size = New System.Drawing.Size(96, 24)
        Me.btnSave.Text = "Сохранить"
        Me.btnCancel.Location = New System.Drawing.Point(296, 196)
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.Text = "Отмена"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblDay, Me.txtComment, Me.btnSave, Me.btnCancel})
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(376, 228)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Комментарий"
    End Sub

    Private Sub frmComment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' DateValue keeps only the date part, so a time held in dtDayDate does not show in the
        ' label.
        lblDay.Text = "Комментарий к дню " & DateValue(dtDayDate)
        Dim drComment As System.Data.OleDb.OleDbDataReader = oledbCon.Command("SELECT txtComment FROM tblComment WHERE intUserID = ? AND dtDayDate = ?", strUserID, dtDayDate).ExecuteReader()
        ' Only the first row is read; the stored text is decrypted with a key made from strUserID,
        ' the same id the save encrypts with.
        If drComment.Read Then strOldComment = CryptUserData(drComment("txtComment"), strUserID, False)
        drComment.Close()
        txtComment.Text = strOldComment
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Encrypted once, before the branches; the delete branch does not use it.
        Dim strText As String = CryptUserData(txtComment.Text, strUserID, True)

        ' Text of only spaces counts as empty and removes the day's row; when there is no row, the
        ' delete changes nothing.
        If Trim(txtComment.Text) = "" Then
            oledbCon.Command("DELETE FROM tblComment WHERE intUserID = ? AND dtDayDate = ?", strUserID, dtDayDate).ExecuteNonQuery()
        ElseIf strOldComment = "" Then
            oledbCon.Command("INSERT INTO tblComment (intUserID, dtDayDate, txtComment) VALUES (?, ?, ?)", strUserID, dtDayDate, strText).ExecuteNonQuery()
        ElseIf txtComment.Text <> strOldComment Then
            ' Reached only when a comment was loaded; unchanged text, e.g. "rain" kept as "rain",
            ' writes nothing.
            oledbCon.Command("UPDATE tblComment SET txtComment = ? WHERE intUserID = ? AND dtDayDate = ?", strText, strUserID, dtDayDate).ExecuteNonQuery()
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
