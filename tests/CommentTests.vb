''' <summary>Day comments: the dialog, their encryption per user, the hover hint and the text wrapping.</summary>
<Collection("ui")>
Public Class CommentTests

    ''' <summary>
    ''' OnForm queues the action for the next frmComment before the right click opens it. The
    ''' pointer is rested on Save before the click, as a user's pointer would be.
    ''' </summary>
    Private Sub WriteComment(ByVal frm As frmCalendar, ByVal day As Date, ByVal text As String)
        OnForm(Of frmComment)(Sub(f)
                                  f.txtComment.Text = text
                                  RestPointer(f.btnSave.PointToScreen(New Point(5, 5)))
                                  f.btnSave.PerformClick()
                              End Sub)
        ClickDay(frm, day, MouseButtons.Right)
    End Sub

    ''' <summary>
    ''' Reads the dialog's text and then cancels, so reading saves nothing.
    ''' </summary>
    Private Function ReadComment(ByVal frm As frmCalendar, ByVal day As Date) As String
        Dim text As String = Nothing
        OnForm(Of frmComment)(Sub(f)
                                  text = f.txtComment.Text
                                  f.btnCancel.PerformClick()
                              End Sub)
        ClickDay(frm, day, MouseButtons.Right)
        Return text
    End Function

    <Fact>
    Public Sub CommentsAreWrittenChangedDeletedAndShownAsHint()
        NewDataFolder()
        Dim frm As frmCalendar = StartCalendar("Анна", "1", True)
        Dim day1 As Date = Date.Today.AddDays(-1), day2 As Date = Date.Today
        ShowFrom(frm, day1)
        ' Twenty copies of a line with quotes, dashes and punctuation, plus a second line, give a
        ' text well over 500 characters for the hint cut and the wrapping. Both texts check that
        ' such characters survive storage.
        Dim long1 As String = String.Join(" ", Enumerable.Repeat("Болит голова, «плохо»; 'сплю' — мало!", 20)) & vbCrLf & "Вторая строка: 100% ok?"
        Dim text2 As String = "Первая строка." & vbCrLf & "Вторая, с ""кавычками"" & знаками <>."
        WriteComment(frm, day1, long1)
        WriteComment(frm, day2, text2)
        Assert.Equal(long1, ReadComment(frm, day1))
        Assert.Equal(text2, ReadComment(frm, day2))
        ' The stored text must not hold the plain words. Decrypting it as another user either
        ' throws or yields a different text, and the test accepts both outcomes.
        Dim stored As String = CStr(Scalar("SELECT txtComment FROM tblComment WHERE dtDayDate = ?", day2))
        Assert.DoesNotContain("Первая", stored)
        Dim other As String = Nothing
        Try
            other = CryptUserData(stored, "another user", False)
        Catch ex As Security.Cryptography.CryptographicException
        End Try
        Assert.NotEqual(text2, other)

        ' The hint stays beside the resting pointer, which stays over the day and keeps its status line.
        Dim hint As Control = HintWindow(frm)
        HoverDay(frm, day1)
        ' The hint takes the first 500 characters plus " ..." and wraps them at 80 characters.
        Assert.Equal(FormatStrVbCrlf(Mid(long1, 1, 500) & " ...", 80), hint.Text)
        HoverDay(frm, day2)
        Assert.True(hint.Visible)
        Assert.Equal(text2, hint.Text)
        Assert.False(hint.Bounds.Contains(Cursor.Position))
        Assert.StartsWith(DateValue(day2) & " - ", frm.lblStatusDay.Text)

        ' Changed in the dialog that the pointer went to: back on the day, the pointer shows the new text.
        WriteComment(frm, day2, "Изменено")
        HoverDay(frm, day2)
        Assert.True(hint.Visible)
        Assert.Equal("Изменено", hint.Text)
        Assert.StartsWith(DateValue(day2) & " - ", frm.lblStatusDay.Text)
        Assert.Equal("Изменено", ReadComment(frm, day2))
        ' Saving an empty text deletes the day's row, which leaves day1's comment as the only one.
        WriteComment(frm, day2, "")
        Assert.Equal(0, CInt(Scalar("SELECT count(*) FROM tblComment WHERE dtDayDate = ?", day2)))
        Assert.Equal(1, CInt(Scalar("SELECT count(*) FROM tblComment")))

        ' Cancel leaves the comment as it was.
        OnForm(Of frmComment)(Sub(f)
                                  f.txtComment.Text = "не сохранять"
                                  f.btnCancel.PerformClick()
                              End Sub)
        ClickDay(frm, day1, MouseButtons.Right)
        Assert.Equal(long1, ReadComment(frm, day1))
        frm.Close()
    End Sub

    <Fact>
    Public Sub FormatStrVbCrlfBreaksAtSpacesWithinWidth()
        ' Breaks fall at spaces, and "один два" is exactly 8 characters, so it fits. A word longer
        ' than the width, such as abcdefgh at width 5, is cut at the width, and line breaks
        ' already in the text stay.
        Assert.Equal("один два" & vbCrLf & "три" & vbCrLf & "четыре", FormatStrVbCrlf("один два три четыре", 8))
        Assert.Equal("abcde" & vbCrLf & "fgh x", FormatStrVbCrlf("abcdefgh x", 5))
        Assert.Equal("a b" & vbCrLf & "c", FormatStrVbCrlf("a b" & vbCrLf & "c", 80))
        ' Encrypting an empty text gives an empty text.
        Assert.Equal("", CryptUserData("", "u", True))
    End Sub
End Class
