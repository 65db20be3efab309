''' <summary>
''' The jobs that talk to the board, through the real Form1 against the board stand-in
''' (stubs/board.py) on a pseudo-terminal of its own.
''' </summary>
Public Class BoardTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own path in the temp folder, so no two tests share a port, and
    ''' HexFile derives its file name from the same path.
    ''' </summary>
    Private ReadOnly Port As String = IO.Path.Combine(IO.Path.GetTempPath(), "board-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Board As Process
    ' The lines that the board stand-in printed, one for each command it took.
    Private ReadOnly Taken As New List(Of String)
    Private ReadOnly F As _78kMon2.Form1

    Public Sub New()
        ' Deleting the ini first makes Form1 start with its defaults and no saved port or file.
        IO.File.Delete(IniFile)
        ' Climbs four levels above the folder that holds the tested assembly to reach the script.
        Dim script = IO.Path.GetFullPath(IO.Path.Combine(Folder, "..", "..", "..", "..", "stubs", "board.py"))
        ' Both arguments are quoted so that paths with spaces stay whole, and standard output is
        ' redirected so that each line the script prints can be captured.
        Board = Process.Start(New ProcessStartInfo("python3", """" & script & """ """ & Port & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ' The handler runs off the test thread, which is why Taken is locked here and when it is
        ' read. e.Data is Nothing when the stream ends.
        AddHandler Board.OutputDataReceived, Sub(s, e)
                                                 SyncLock Taken
                                                     If e.Data IsNot Nothing Then Taken.Add(e.Data)
                                                 End SyncLock
                                             End Sub
        ' Reading starts only after the handler is attached, so no early line is lost.
        Board.BeginOutputReadLine()
        ' The port path exists only once the script has set it up. If it has not appeared within
        ' ten seconds, the constructor fails.
        Assert.True(WaitFor(Function() IO.File.Exists(Port)))
        F = Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose removes both files that a test can leave behind. File.Delete does not throw when
        ' a file is already gone.
        F.Dispose()
        Board.Kill()
        IO.File.Delete(Port)
        IO.File.Delete(Port & ".hex")
    End Sub

    Private ReadOnly Property Shown As String
        Get
            ' TextBox3 is where the form shows everything the board sends back.
            Return Ctl(F, "TextBox3").Text
        End Get
    End Property

    Private Function Prompted() As Boolean
        ' A trailing "> " means the board has finished its reply and waits for the next command.
        Return WaitFor(Function() Shown.EndsWith("> "))
    End Function

    Private Sub Connect()
        Ctl(F, "ComboBox1").Text = Port
        ' A good connect must open no dialog at all.
        Assert.Empty(Click(F, "Button1"))
        Assert.True(Prompted())
    End Sub

    Private Function HexFile(ParamArray records As String()) As String
        Dim name = Port & ".hex"
        ' Records are joined with CRLF, including one after the last record. Each call overwrites
        ' the same file.
        IO.File.WriteAllText(name, String.Join(vbCrLf, records) & vbCrLf)
        Return name
    End Function

    <Fact>
    Public Sub ConnectOpensThePortAndShowsThePrompt()
        ' With a port that does not exist, exactly one dialog captioned エラー appears and the button
        ' keeps its 接続 caption.
        Ctl(F, "ComboBox1").Text = Port & "-missing"
        Assert.Equal({"エラー"}, Click(F, "Button1"))
        Assert.Equal("接続", Ctl(F, "Button1").Text)

        Connect()
        Assert.Equal("切断", Ctl(F, "Button1").Text)
        ' A successful connect writes the port name to the ini.
        Assert.Contains("PortName=" & Port, IO.File.ReadAllText(IniFile))
        ' A second click on the same button disconnects.
        Click(F, "Button1")
        Assert.Equal("接続", Ctl(F, "Button1").Text)
    End Sub

    <Fact>
    Public Sub ReceivedTwoByteCodesShowAsJapanese()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' The previous culture is restored in Finally, so that a failed assertion does not leave
        ' the thread's culture changed for later tests.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
        Try
            Connect()
            Ctl(F, "TextBox8").Text = "hello"
            Click(F, "Button3")
            Assert.True(WaitFor(Function() Shown.Contains("コマンドエラー")), Shown)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub SendGoesOutOnlyWithText()
        Connect()
        ' The send uses the box's initial text, and the reply must contain the line for F000.
        Click(F, "Button3")
        Assert.True(WaitFor(Function() Shown.Contains("F000  00 00")), Shown)
        Assert.True(Prompted())

        Dim before = Shown
        Ctl(F, "TextBox8").Text = ""
        Assert.Equal({"エラー"}, Click(F, "Button3"))
        ' After the error, the reply box must stay unchanged for a whole second.
        Assert.False(WaitFor(Function() Shown <> before, 1))
    End Sub

    <Fact>
    Public Sub WrittenByteShowsInDump()
        Connect()
        Ctl(F, "TextBox1").Text = "ff10"
        Ctl(F, "TextBox5").Text = "5a"
        ' Writes 5A at FF10. The dump that follows reads 16 bytes from the same address, so the
        ' next byte shows as 00.
        Click(F, "Button2")
        Ctl(F, "TextBox7").Text = "ff10"
        Ctl(F, "TextBox6").Text = "16"
        Click(F, "Button4")
        Assert.True(WaitFor(Function() Shown.Contains("FF10  5A 00")), Shown)
    End Sub

    <Fact>
    Public Sub RamLoadStoresTheFile()
        Connect()
        ' The first record carries count 03, address F000, type 00, data 01 02 03 and checksum 07.
        ' The second record marks the end of the file.
        Ctl(F, "TextBox4").Text = HexFile(":03F0000001020307", ":00000001FF")
        Click(F, "Button9")
        Assert.True(WaitFor(Function() Shown.Contains("３バイト書込みました")), Shown)
        Click(F, "Button4")
        Assert.True(WaitFor(Function() Shown.Contains("F000  01 02 03 00")), Shown)

        Ctl(F, "TextBox4").Text = Port & ".none"
        Assert.Equal({"エラー"}, Click(F, "Button9"))
        ' The reply box is expected to stay empty for one second after the failed load.
        Assert.False(WaitFor(Function() Shown <> "", 1))
    End Sub

    <Fact>
    Public Sub RomFlashWaitsForEveryBlock()
        Connect()
        ' Three data records, two bytes each, at 2000, 2400 and 2C00.
        Ctl(F, "TextBox4").Text = HexFile(":022000001122AB", ":02240000334463", ":022C0000556617", ":00000001FF")
        ' The reply to a dump, come but not yet read, must not pass for the first block's answer.
        Click(F, "Button4")
        ' Sleep rather than WaitFor pumps no messages, so the dump reply arrives but stays unread.
        Threading.Thread.Sleep(300)
        Click(F, "Button8")
        ' The count is checked right after the click, with no waiting, so every block must be
        ' confirmed before Button8 returns.
        Assert.Equal(8, Text.RegularExpressions.Regex.Matches(Shown, "ブロック書込完了").Count)
        Ctl(F, "TextBox7").Text = "2000"
        ' 4096 bytes from 2000 reach 2FFF, which covers all three records.
        Ctl(F, "TextBox6").Text = "4096"
        Click(F, "Button4")
        Assert.True(WaitFor(Function() Shown.Contains("2C00  55 66 00")), Shown)
        Assert.Contains("2000  11 22 00", Shown)
        Assert.Contains("2400  33 44 00", Shown)
    End Sub

    <Fact>
    Public Sub RomFlashEndsWithAnErrorWhenNoBoardAnswers()
        Ctl(F, "TextBox4").Text = HexFile(":02240000334463", ":00000001FF")
        Assert.Equal({"エラー"}, Click(F, "Button8"))

        Connect()
        ' SIGSTOP freezes the board process, so it takes and answers nothing.
        Process.Start("kill", "-STOP " & Board.Id).WaitForExit()
        ' Wakes the board if the wait goes on, so that the test fails rather than hangs.
        Dim wake As New Timer With {.Interval = 10000, .Enabled = True}
        AddHandler wake.Tick, Sub()
                                  wake.Stop()
                                  Process.Start("kill", "-CONT " & Board.Id).WaitForExit()
                              End Sub
        Assert.Equal({"エラー"}, Click(F, "Button8"))
        ' A timer that is still enabled shows the form gave up on its own before ten seconds, not
        ' after the board resumed.
        Assert.True(wake.Enabled)
        wake.Dispose()
    End Sub

    <Fact>
    Public Sub WriteConnectsWithSavedPortAndLoadsSavedFile()
        ' With no ini, the button reports an error and leaves the port closed.
        Assert.Equal({"エラー"}, Click(F, "Button13"))
        Assert.Equal("接続", Ctl(F, "Button1").Text)

        IO.File.WriteAllText(IniFile, "[COM]" & vbCrLf & "PortName=" & Port & vbCrLf &
                             "[FILE]" & vbCrLf & "RAMFile=" & HexFile(":03F0000001020307", ":00000001FF") & vbCrLf)
        ' One click must both connect and load the saved file without opening a dialog.
        Assert.Empty(Click(F, "Button13"))
        Assert.Equal("切断", Ctl(F, "Button1").Text)
        Assert.True(WaitFor(Function() Shown.Contains("３バイト書込みました")), Shown)
    End Sub

    <Fact>
    Public Sub RunButtonsSendTheirCommandsEndingInCrAlone()
        Connect()
        Ctl(F, "TextBox2").Text = "f123"
        For Each button In {"Button6", "Button7", "Button11", "Button15", "Button16"}
            Click(F, button)
        Next
        Assert.True(WaitFor(Function() Shown.Contains("停止しました") AndAlso Shown.EndsWith("> ")), Shown)
        SyncLock Taken
            ' Skip(1) leaves out the first command the board took. The rest must match in this
            ' order, so an extra, missing or reordered command fails.
            Assert.Equal({"command: ''", "command: 'jmp f000'", "command: 'jmp 2000'", "command: 'jmp f123'",
                          "command: 'jmp f000'", "command: 'x'"}, Taken.Skip(1))
        End SyncLock
    End Sub

    <Fact>
    Public Sub LongDumpEndsInView()
        Connect()
        Ctl(F, "TextBox6").Text = "4096"
        Click(F, "Button4")
        ' 4096 bytes from F000 end on the line for FFF0.
        Assert.True(WaitFor(Function() Shown.Contains("FFF0  00") AndAlso Shown.EndsWith("> ")), Shown)
        Dim box = DirectCast(Ctl(F, "TextBox3"), TextBox)
        ' The caret sits at the end of the text, which keeps the last lines in view.
        Assert.Equal(box.TextLength, box.SelectionStart)
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheReplies()
        Connect()
        Click(F, "Button14")
        ' Clearing happens within the click, so no waiting is needed.
        Assert.Equal("", Shown)
    End Sub
End Class
