''' <summary>
''' About dialog that shows the running product version and opens the author's web pages or a new
''' mail message through the shell's default handlers. The button simply closes the form.
''' </summary>
Public Class frmAbout
    Private Sub about_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.labelVersion.Text = "Версия " & Application.ProductVersion + " beta"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub LnkCheckVersion_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkCheckVersion.LinkClicked
        ' The running ProductVersion is appended as the version query parameter, so the page
        ' receives the installed version.
        System.Diagnostics.Process.Start("http://www.calendar-author.example/programming/index.asp?cont=checkversion&program=wcalendar&version=" & Application.ProductVersion)
    End Sub

    Private Sub LnkSite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkSite.LinkClicked
        System.Diagnostics.Process.Start("http://www.calendar-author.example/programming")
    End Sub

    Private Sub LnkMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkMail.LinkClicked
        ' A mailto target makes Process.Start open the default mail client rather than a browser.
        System.Diagnostics.Process.Start("mailto:author@calendar-author.example")
    End Sub
End Class
