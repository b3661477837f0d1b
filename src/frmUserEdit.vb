''' <summary>
''' Edits the signed-in user's login name, password and auto-login setting. Load fills the name box
''' from the msUsers record found through strUserID, sets the checkbox by comparing isAutoLogin()
''' with strUserID and attaches the tooltips. Save first checks the current password, then handles
''' the name, the password and auto-login independently: each change is written as soon as it passes
''' its check, and a result line is collected for it. The form closes only when no step failed;
''' Cancel closes without writing anything.
''' </summary>
Public Class frmUserEdit
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' The three boxes are cleared first, so both password boxes always open empty and the name box
    ''' stays empty when strUserID is empty.
    ''' </summary>
    Private Sub frmUserEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUserName.Text = ""
        txtUserPWD.Text = ""
        txtRepeatPWD.Text = ""
        Dim strText As String

        strText = "Не изменяйте данное поле, если хотите оставить текущее имя."
        ' Each tooltip text goes through func.FormatStrVbCrlf with 60 and gets a CrLf added before
        ' and after it.
        strText = ControlChars.CrLf & func.FormatStrVbCrlf(strText, 60) & ControlChars.CrLf
        ToolTipController.SetToolTip(txtUserName, strText)

        strText = "Автологин позволяет запускать программу минуя форму ввода пароля. Используйте автовход в программу с особой осторожностью, так как любой кто запустит программу на Вашем компьютере получит доступ к Вашим данным(в том числе к зашифрованным). Данная опция рекомендуется только в том случае, если Вы абсолютно уверены, что никто, кроме Вас, не использует Ваш компьютер."
        strText = ControlChars.CrLf & func.FormatStrVbCrlf(strText, 60) & ControlChars.CrLf
        ToolTipController.SetToolTip(ckbAutoLogin, strText)

        strText = "Если Вы хотите изменить пароль, то введите в это поле Ваш новый пароль." & ControlChars.CrLf & _
                   "Затем его необходимо повторить в поле 'Повтор пароля'."
        strText = ControlChars.CrLf & func.FormatStrVbCrlf(strText, 60) & ControlChars.CrLf
        ToolTipController.SetToolTip(txtUserPWD, strText)

        If strUserID <> "" Then
            txtUserName.Text = msUsers(getUserCountByVector(strUserID)).strUserLogin
        End If

        ' The box is ticked only when the stored auto-login value equals this user's ID.
        If isAutoLogin() = strUserID Then
            ckbAutoLogin.Checked = True
        Else
            ckbAutoLogin.Checked = False
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim intUserCount As Integer

        ' This index into msUsers is used by every check and write below, so it must point at the
        ' signed-in user.
        intUserCount = getUserCountByVector(strUserID)

        'Проверка пароля текущего пользователя

        Dim bIsChacksComplited As Boolean = True
        ' The current password is hashed as typed, with the same key as the stored one, and compared
        ' to this user's hash; on a mismatch nothing below runs and no data changes.
        If getHashWithKey(InputBox("Для сохранения изменений Вам необходимо ввести Ваш текущий пароль.", "Введите пароль"), _
                "<hash-key>") = msUsers(intUserCount).btUserPassword Then

            ' strResult gains a line for each change that is applied. bIsChacksComplited turns
            ' False on any failed step, but changes already written by earlier steps are kept.
            Dim strResult As String = ""
            'блок изменения имени
            txtUserName.Text = Trim(txtUserName.Text)
            ' An empty or unchanged name is skipped silently and is not treated as an error.
            If txtUserName.Text <> "" And txtUserName.Text <> msUsers(intUserCount).strUserLogin Then
                If Not findUserName(txtUserName.Text) Then
                    msUsers(intUserCount).strUserLogin = txtUserName.Text
                    writeUserProfiles()
                    strResult &= "Имя успешно изменено" & ControlChars.CrLf
                Else
                    bIsChacksComplited = False
                    MsgBox("Данное имя уже занято. Выберите другое имя, либо оставте предыдущее", MsgBoxStyle.Critical, "Невозможно изменить имя")
                End If
            End If
            'блок изменения пароля
            If txtUserPWD.Text <> "" And txtUserPWD.Text = txtRepeatPWD.Text And getHashWithKey(txtUserPWD.Text, _
                    "<hash-key>") <> msUsers(intUserCount).btUserPassword Then
                ' This runs only when the new password is non-empty, both boxes match and its hash
                ' differs from the stored one. So typing the current password into both boxes
                ' changes nothing and shows no message.
                msUsers(intUserCount).btUserPassword = getHashWithKey(txtUserPWD.Text, "<hash-key>")
                writeUserProfiles()
                strResult &= "Пароль успешно изменен" & ControlChars.CrLf
            ElseIf txtUserPWD.Text <> txtRepeatPWD.Text Then
                ' Mismatched boxes fail the save. Two empty boxes match and simply mean no
                ' password change.
                bIsChacksComplited = False
                MsgBox("Поля 'Новый пароль' и 'Повтор пароля' должны быть одинаковы.", MsgBoxStyle.Critical, "Невозможно изменить пароль")
            End If
            'блок автологина
            If ckbAutoLogin.Checked And isAutoLogin() <> strUserID Then
                ' This step acts only when the checkbox disagrees with the stored auto-login
                ' state, so saving with an unchanged checkbox does nothing here.
                If Not setAutoLogin(intUserCount) Then
                    MsgBox("Ошибка при установке автологина", MsgBoxStyle.Critical, "Неизвестная ошибка")
                    bIsChacksComplited = False
                Else
                    strResult &= "Автологин установлен"
                End If
            ElseIf Not ckbAutoLogin.Checked And isAutoLogin() = strUserID Then
                If Not deleteAutoLogin(intUserCount) Then
                    MsgBox("Ошибка при удалении автологина. За инструкциями по удалению автологина вручную обращайтесь к справке.", MsgBoxStyle.Critical, "Неизвестная ошибка")
                    bIsChacksComplited = False
                Else
                    strResult &= "Автологин снят"
                End If
            End If

            If strResult <> "" Then
                MsgBox(strResult, MsgBoxStyle.Information, "Результат сохранения")
            End If

            ' After a failure the form stays open, and the next Save asks for the current password
            ' again.
            If bIsChacksComplited Then
                Me.Close()
            End If
        Else
            MsgBox("Вы ввели неверный пароль. Данные не были изменены", MsgBoxStyle.Information, "Пароль неверен")
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
