''' <summary>The jobs that keep their settings in 78kMon.ini beside the program.</summary>
Public Class SettingsTests
    Public Sub New()
        ' Each test starts with no ini, so earlier runs cannot leak settings.
        IO.File.Delete(IniFile)
    End Sub

    <Fact>
    Public Sub StartPutsTheWindowWhereTheIniSays()
        ' The spaces around the equals sign in the Top entry must still be read.
        IO.File.WriteAllText(IniFile, "[FORM]" & vbCrLf & "Form1.Left=321" & vbCrLf & "Form1.Top = 234" & vbCrLf)
        Using f = Open()
            Assert.Equal(New Drawing.Point(321, 234), f.Location)
            ' The list holds one entry for each serial port the machine reports.
            Assert.Equal(My.Computer.Ports.SerialPortNames.Count, DirectCast(Ctl(f, "ComboBox1"), ComboBox).Items.Count)
        End Using
        IO.File.Delete(IniFile)
        Using f = Open()
            ' Without an ini, the window opens at 100,100.
            Assert.Equal(New Drawing.Point(100, 100), f.Location)
        End Using
    End Sub

    <Fact>
    Public Sub DefaultRamFileIsSaved()
        Using f = Open()
            Click(f, "Button12")
        End Using
        ' RAMFile must be the last entry, under [FILE], with only whitespace after it.
        Assert.Matches("\[FILE\]\s+RAMFile=S4_2\.hex\s*$", IO.File.ReadAllText(IniFile))
    End Sub

    <Fact>
    Public Sub ChosenProgramFileIsShownAndSaved()
        Dim hex = IO.Path.Combine(IO.Path.GetTempPath(), "choose.hex")
        IO.File.WriteAllText(hex, ":00000001FF" & vbCrLf)
        Using f = Open()
            ' The file dialog gets the path typed in and is accepted. It must be the only dialog
            ' shown.
            Assert.Equal({"My hex file Browser"}, Click(f, "Button5", hex))
            Assert.Equal(hex, Ctl(f, "TextBox4").Text)
        End Using
        Assert.Contains("RAMFile=" & hex, IO.File.ReadAllText(IniFile))
    End Sub

    <Fact>
    Public Sub ScoreFilesAreReadWithNoteFileBesideThem()
        ' CreateDirectory succeeds when the folder already exists.
        Dim dir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "score")).FullName
        Dim csv = IO.Path.Combine(dir, "song.csv")
        IO.File.WriteAllText(csv, "1,2,3" & vbCrLf & "4,5,6" & vbCrLf)
        ' The second line of note_f.csv is malformed: its report shows that the file was read.
        IO.File.WriteAllText(IO.Path.Combine(dir, "note_f.csv"), "0,261.6,1,0" & vbCrLf & """1,2" & vbCrLf)
        Using f = Open()
            Dim dialogs = Click(f, "Button17", csv)
            ' The second dialog is the report on the malformed line.
            Assert.Equal(2, dialogs.Count)
            Assert.Equal("My CSV file Browser", dialogs(0))
            Assert.Equal(csv, Ctl(f, "TextBox9").Text)
        End Using
        Assert.Contains("SRCFile=" & csv, IO.File.ReadAllText(IniFile))

        IO.File.Delete(IO.Path.Combine(dir, "note_f.csv"))
        Using f = Open()
            ' Without the note file beside the score, reading ends in an error dialog.
            Assert.Equal({"My CSV file Browser", "エラー"}, Click(f, "Button17", csv))
        End Using
    End Sub
End Class
