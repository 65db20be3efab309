''' <summary>
''' Drives the real Form1 as a user would: shows it, clicks its buttons, answers the dialogs that a
''' click opens and waits for the board's replies.
''' </summary>
Module Driver
    Public ReadOnly Folder As String = IO.Path.GetDirectoryName(GetType(_78kMon2.Form1).Assembly.Location)
    Public ReadOnly IniFile As String = IO.Path.Combine(Folder, "78kMon.ini")

    Function Open() As _78kMon2.Form1
        Dim f As New _78kMon2.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function Ctl(f As Form, name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' Clicks the button. A file dialog that it opens gets fileName typed and Enter; a message box
    ''' is closed. Gives the captions of the dialogs in the order they opened.
    ''' </summary>
    Function Click(f As Form, button As String, Optional fileName As String = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If d Is f OrElse Not answered.Add(d) Then Continue For
                    seen.Add(d.Text)
                    If TypeOf d.ActiveControl Is ComboBox Then
                        d.ActiveControl.Text = fileName
                        d.AcceptButton.PerformClick()
                    Else
                        d.Close()
                    End If
                Next
            End Sub
        t.Start()
        Try
            DirectCast(Ctl(f, button), Button).PerformClick()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Lets the form run until the condition holds; false after the seconds pass.</summary>
    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim limit = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > limit Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function
End Module
