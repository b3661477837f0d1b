Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Makes frmCalendar the main form, so closing it ends the application.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WomenCalendar.My.Forms.frmCalendar
        End Sub
    End Class
End Namespace
