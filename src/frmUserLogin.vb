''' <summary>
''' Sign-in dialog: the right password signs the user in; a name not yet taken creates a new user.
''' </summary>
Public Class frmUserLogin
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmbUserName1 As New System.Windows.Forms.ComboBox
    Friend WithEvents txtPassword1 As New System.Windows.Forms.TextBox
    Friend WithEvents btnOk As New System.Windows.Forms.Button
    Friend WithEvents btnCancel As New System.Windows.Forms.Button
    Friend WithEvents Label1 As New System.Windows.Forms.Label
    Friend WithEvents Label2 As New System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.Text = "Имя:"
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.Text = "Пароль:"
        Me.cmbUserName1.Location = New System.Drawing.Point(72, 8)
        Me.cmbUserName1.Size = New System.Drawing.Size(184, 21)
        Me.txtPassword1.Location = New System.Drawing.Point(72, 36)
        Me.txtPassword1.Size = New System.Drawing.Size(184, 21)
        Me.txtPassword1.PasswordChar = "*"c
        Me.btnOk.Location = New System.Drawing.Point(96, 68)
        Me.btnOk.Size = New System.Drawing.Size(76, 24)
        Me.btnOk.Text = "Вход"
        Me.btnCancel.Location = New System.Drawing.Point(180, 68)
        Me.btnCancel.Size = New System.Drawing.Size(76, 24)
        Me.btnCancel.Text = "Отмена"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.cmbUserName1, Me.txtPassword1, Me.btnOk, Me.btnCancel})
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(266, 100)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Вход в программу"
    End Sub

    Private Sub frmUserLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' msUsers starts at index 1, so the list stays empty when only the unused slot 0 exists.
        For i As Integer = 1 To UBound(msUsers)
            cmbUserName1.Items.Add(msUsers(i).strUserLogin)
        Next
        If cmbUserName1.Items.Count > 0 Then cmbUserName1.SelectedIndex = 0
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Surrounding spaces are dropped; getUserCountByName matches names in any case, so "ABC"
        ' finds "abc".
        Dim strName As String = Trim(cmbUserName1.Text)
        ' The index of the matching user, or 0 when there is none; it is taken before the empty
        ' check, which does not depend on it.
        Dim intUserCount As Integer = getUserCountByName(strName)

        If strName = "" Or txtPassword1.Text = "" Then
            MsgBox("Введите имя и пароль.", MsgBoxStyle.Information, "Вход в программу")
            Exit Sub
        End If
        If intUserCount > 0 Then
            ' The typed password is hashed with the same key as at creation below, and the two
            ' Base64 texts must match exactly.
            If getHashWithKey(txtPassword1.Text, "<hash-key>") <> msUsers(intUserCount).btUserPassword Then
                MsgBox("Вы ввели неверный пароль.", MsgBoxStyle.Critical, "Пароль неверен")
                Exit Sub
            End If
        ElseIf MsgBox("Пользователь """ & strName & """ не найден. Создать нового пользователя?", vbYesNo, "Новый пользователь") = vbYes Then
            ' One past the last index: with users at 1 and 2, Length is 3, ReDim Preserve extends
            ' the array to 0..3, and the new user takes index 3.
            intUserCount = msUsers.Length
            ReDim Preserve msUsers(intUserCount)
            msUsers(intUserCount).strUserLogin = strName
            msUsers(intUserCount).btUserPassword = getHashWithKey(txtPassword1.Text, "<hash-key>")
            ' The new id is 32 hexadecimal digits with no hyphens, as "N" gives; it keys the
            ' user's rows in every table and the comment encryption.
            msUsers(intUserCount).strUserVector = Guid.NewGuid().ToString("N")
            ' Saves the whole list, new user included, to the profile file before the database row
            ' is added.
            writeUserProfiles()
            ' Only the id is inserted, so intZikl takes the column's default.
            oledbCon.Command("INSERT INTO tbluserprofile (intUserID) VALUES (?)", msUsers(intUserCount).strUserVector).ExecuteNonQuery()
        Else
            Exit Sub
        End If
        ' Both the existing-user path and the new-user path reach here; blnLoginOk is left
        ' unchanged when the form closes any other way.
        strUserID = msUsers(intUserCount).strUserVector
        blnLoginOk = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
