Imports Microsoft.Win32

''' <summary>Start, sign-in, new users, switching, automatic sign-in and the profile editor.</summary>
<Collection("ui")>
Public Class UserTests

    <Fact>
    Public Sub FirstStartCreatesDatabaseAndOneVersionRow()
        NewDataFolder()
        Dim frm As frmCalendar = StartSignedOut()
        Assert.True(File.Exists(Path.Combine(strDBPath, "calendar.dat")))
        Assert.False(blnLoginOk)
        Assert.True(frm.pnlnoUser.Visible)
        ' m_grid can hold Nothing, so only created, visible grids are counted; four are shown when
        ' signed out.
        Assert.Equal(4, CType(Member(frm, "m_grid"), Xceed.Grid.GridControl()).Count(Function(g) g IsNot Nothing AndAlso g.Visible))
        frm.Close()
        ' A second start on the same folder must not add another version row.
        frm = StartSignedOut()
        Assert.Equal(1, CInt(Scalar("SELECT count(*) FROM tblVersion")))
        Assert.Equal("1.1.0", Scalar("SELECT version FROM tblVersion WHERE id = 1"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub NewUserIsCreatedAndSignsInAgainWithPasswordOnly()
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Анна", "пароль1", True)
        Assert.True(blnLoginOk)
        Assert.Contains("Анна", frm.lblUserWelcome.Text)
        Assert.False(frm.pnlnoUser.Visible)
        Assert.Equal(1, CInt(Scalar("SELECT count(*) FROM tbluserprofile WHERE intUserID = ?", strUserID)))
        Assert.True(File.Exists(Path.Combine(strDBPath, strProfileFile)))
        frm.Close()

        ' This resets the in-memory user list and the sign-in flag as a new start would.
        ' UBound(msUsers) then counts the loaded users: 0 here, 1 after Anna signs in.
        ReDim msUsers(0)
        blnLoginOk = False
        ' A wrong password is refused. Its message box gets the default OK, the flag stays false
        ' and the dialog stays open for the second try.
        OnForm(Of frmUserLogin)(Sub(f)
                                    Assert.Contains("Анна", f.cmbUserName1.Items.Cast(Of String)())
                                    f.cmbUserName1.Text = "Анна"
                                    f.txtPassword1.Text = "wrong"
                                    f.btnOk.PerformClick()
                                    Assert.False(blnLoginOk)
                                    Assert.True(f.Visible)
                                    f.txtPassword1.Text = "пароль1"
                                    f.btnOk.PerformClick()
                                End Sub)
        frm = Start()
        ' The wrong-password message is still the last one, so the right password brought up no
        ' further message box.
        Assert.Contains("неверный пароль", Messages.Last())
        Assert.True(blnLoginOk)
        Assert.Equal(1, UBound(msUsers))
        frm.Close()
    End Sub

    <Fact>
    Public Sub CancelledNewUserIsNotCreated()
        NewDataFolder()
        ' An unknown name makes the program ask whether to create the user. The queued No
        ' declines, and Cancel then closes the dialog.
        OnForm(Of frmUserLogin)(Sub(f)
                                    f.cmbUserName1.Text = "Вера"
                                    f.txtPassword1.Text = "1"
                                    f.btnOk.PerformClick()
                                    f.btnCancel.PerformClick()
                                End Sub)
        Reply(DialogResult.No)
        Dim frm As frmCalendar = Start()
        Assert.False(blnLoginOk)
        Assert.Equal(0, UBound(msUsers))
        frm.Close()
    End Sub

    <Fact>
    Public Sub EditProfileRefusesThenChangesNamePasswordAndAutoLogin()
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Ира", "old", True)
        frm.Close()
        frm = StartCalendar("Оля", "olya", True)
        Dim olya As String = strUserID

        ' Wrong current password, a taken name, new passwords that differ.
        Dim edit = Sub(name As String, pwd As String, repeat As String, auto As Boolean, current As String)
                       ' The input-box answer is queued inside the editor's handler so it is ready
                       ' when Save asks for the current password. It matches only forms whose
                       ' exact type is Form.
                       OnForm(Of frmUserEdit)(Sub(f)
                                                  f.txtUserName.Text = name
                                                  f.txtUserPWD.Text = pwd
                                                  f.txtRepeatPWD.Text = repeat
                                                  f.ckbAutoLogin.Checked = auto
                                                  AnswerInputBox(current)
                                                  f.btnSave.PerformClick()
                                                  ' A refused save leaves the editor open, so Cancel
                                                  ' closes it.
                                                  If f.Visible Then f.btnCancel.PerformClick()
                                              End Sub)
                       Run(frm, "lblEditUser_Click", frm.lblEditUser, EventArgs.Empty)
                       Settle()
                   End Sub
        edit("Оля2", "", "", False, "bad")
        Assert.Contains("неверный пароль", Messages.Last())
        edit("Ира", "", "", False, "olya")
        Assert.Contains("имя уже занято", Messages.Last())
        edit("", "a", "b", False, "olya")
        Assert.Contains("должны быть одинаковы", Messages.Last())
        ' A valid save changes the name, password and auto-login at once. The stored hash is of
        ' the password with its spaces, so nothing is trimmed.
        edit("Оля1", " new ", " new ", True, "olya")
        Assert.Contains("Автологин установлен", Messages.Last())
        Assert.Equal(getHashWithKey(" new ", "<hash-key>"), msUsers(getUserCountByVector(olya)).btUserPassword)
        ' The new password is asked for as set, spaces included.
        edit("Ольга", "", "", True, " new ")
        ' The entry found by Olya's ID has the new name, the welcome label follows it, and
        ' auto-login still holds her ID.
        Assert.Contains("Имя успешно изменено", Messages.Last())
        Assert.Equal("Ольга", msUsers(getUserCountByVector(olya)).strUserLogin)
        Assert.Contains("Ольга", frm.lblUserWelcome.Text)
        Assert.Equal(olya, isAutoLogin())
        frm.Close()

        ' Automatic sign-in at the next start, then switching user (F8) turns it off.
        strUserID = ""
        blnLoginOk = False
        ' No sign-in handler is queued, because the stored auto-login signs Olya in without the
        ' dialog.
        frm = Start()
        Assert.True(blnLoginOk)
        Assert.Equal(olya, strUserID)
        ' OK answers the auto-login question that F8 asks. The queued sign-in handler then
        ' switches to the other user.
        Reply(DialogResult.OK)
        OnForm(Of frmUserLogin)(Sub(f)
                                    f.cmbUserName1.Text = "Ира"
                                    f.txtPassword1.Text = "old"
                                    f.btnOk.PerformClick()
                                End Sub)
        PressKey(frm, Keys.F8)
        Assert.Contains(Messages, Function(m) m.Contains("Вы хотите отключить автовход?"))
        Assert.Equal("", isAutoLogin())
        Assert.Equal(msUsers(getUserCountByVector(strUserID)).strUserLogin, "Ира")
        Assert.Contains("Ира", frm.lblUserWelcome.Text)

        ' Turning auto-login on and then off again goes through the current-password check each
        ' time. The second save reports the removal and clears the stored auto-login.
        edit("", "", "", True, "old")
        edit("", "", "", False, "old")
        Assert.Contains("Автологин снят", Messages.Last())
        Assert.Equal("", isAutoLogin())
        frm.Close()
    End Sub
End Class
