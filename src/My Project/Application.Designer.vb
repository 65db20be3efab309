Namespace My
    ' The application framework's start: My.Application opens Form1 as the main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global._78kMon2.Form1
        End Sub
    End Class
End Namespace
