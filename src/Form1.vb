' Provides a Windows Forms console for a board monitor reached over a serial port: each button
' sends a text command such as jmp, dump, wr, x, load or flash, ended by a carriage return, and
' every reply is appended to TextBox3. Incoming bytes are taken by SerialPort1_DataReceived, or
' under Mono by a timer that calls it, decoded from two-byte Shift JIS codes and handed to the UI
' thread through Invoke. The field flag joins the sending and receiving sides: the flash upload
' clears it before an end record and pumps DoEvents until a receive pass sets it to 1. Window
' position, port name and file paths persist in 78kMon.ini beside the executable through the
' kernel32 profile calls. The port has to be opened with Button1 or Button13 first; until then
' each write throws and the error is shown in a message box.
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO

Public Class Form1
    ''' <summary>
    ''' Set to 1 at the end of every receive pass, including one that failed; the upload routines
    ''' set it to 0 before sending, so a later value of 1 means some data arrived after that point.
    ''' </summary>
    Private flag As Integer
    ' One receive pass: up to the 4096 bytes of the port's read buffer.
    Private RDat(4096) As Byte

    ' Windows' profile calls, which keep the settings in 78kMon.ini.
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Created only in Form1_Load when running on Mono; being WithEvents, its Tick handler is
    ''' attached as soon as it is assigned.
    ''' </summary>
    Private WithEvents MonoReceive As System.Windows.Forms.Timer

    ''' <summary>
    ''' Sends the text of TextBox8 plus a carriage return as one monitor command line; empty input
    ''' is refused before the port is touched.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        '文字列送信
        If (TextBox8.Text.Length = 0) Then
            MessageBox.Show("送信文字列を入力してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBox8.Focus()
            Exit Sub
        End If
        Try
            ' Writing to a closed port throws, and that error is what the Catch shows.
            SerialPort1.Write(TextBox8.Text + vbCr)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        TextBox8.Focus()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke; it appends rather than replaces, so replies accumulate
    ''' until Button14 or a command that clears TextBox3.
    ''' </summary>
    Private Sub AddData(ByVal str As String)
        TextBox3.Text &= str
        ' Moves the caret to the end so that the newest text comes into view.
        TextBox3.SelectionStart = TextBox3.TextLength
    End Sub
    ''' <summary>
    ''' Matches the signature of AddData so Invoke can marshal the decoded string to the UI thread.
    ''' </summary>
    Delegate Sub AddDataDelegate(ByVal str As String)


    ''' <summary>
    ''' Runs on a worker thread when SerialPort1 raises DataReceived, and on the UI thread when
    ''' MonoReceive_Tick calls it with e set to Nothing, which is safe because e is never read. Each
    ''' call drains what is buffered, decodes it, sets flag and displays the text.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Dim f As New AddDataDelegate(AddressOf AddData)
        Dim ccount As Integer
        Dim i As Integer
        Dim str As String = ""
        '受信データ全部
        Try
            ' Waits for the input to settle: the count is sampled, 20 ms pass, and the loop ends
            ' only when no more bytes came in. For example, samples of 10, then 25, then 25 bytes
            ' make one pass of 25.
            Do
                ccount = SerialPort1.BytesToRead
                Thread.Sleep(20)
                If ccount = SerialPort1.BytesToRead Then Exit Do
            Loop
            ' RDat has indices 0 to 4096; a larger count makes the index throw, and the Catch then
            ' shows the exception message in place of the data.
            For i = 0 To ccount - 1
                RDat(i) = SerialPort1.ReadByte
            Next
            'shift jis -> unicode
            For i = 0 To ccount - 1

                ' A byte above 127, other than a half-width katakana (&HA1 to &HDF), is taken as
                ' the first of a two-byte code and joined with the next byte received as
                ' high*256+low. For example, &H82 followed by &HA0 gives &H82A0, which Chr maps
                ' through the system code page.
                If 127 < RDat(i) And (RDat(i) < &HA1 Or &HDF < RDat(i)) And i < ccount - 1 Then
                    'push a 2byte code locale is taken into account. 
                    str = str + Chr(RDat(i) * 256 + RDat(i + 1))
                    ' Advancing the loop variable makes the For skip the trail byte already used.
                    ' A lead byte that is last in the pass fails the i < ccount - 1 test and goes
                    ' through the single-byte branch, so a pair split across two passes is shown
                    ' as two separate characters.
                    i = i + 1
                Else
                    ' Chr converts a single byte through the current code page, so ASCII and
                    ' half-width katakana come out directly.
                    str = str + Chr(RDat(i))
                End If
            Next
        Catch ex As System.Exception
            ' On any failure the text shown is the exception message alone, not the part decoded
            ' so far.
            str = ex.Message
        End Try
        ' Set after the Try, so even a failed pass counts as a reply for the loops in
        ' Button8_Click.
        flag = 1
        '文字列を表示
        TextBox3.Invoke(f, New Object() {str})
    End Sub

    ''' <summary>
    ''' AndAlso keeps BytesToRead from being read on a closed port, where it would throw; the
    ''' handler runs only when bytes are waiting.
    ''' </summary>
    Private Sub MonoReceive_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonoReceive.Tick
        If SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then SerialPort1_DataReceived(SerialPort1, Nothing)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' GetPrivateProfileInt returns the default 100 when the file or key is missing, as on a
        ' first run.
        Me.Left = GetPrivateProfileInt("FORM", "Form1.Left", 100, My.Application.Info.DirectoryPath & "\78kMon.ini")
        Me.Top = GetPrivateProfileInt("FORM", "Form1.Top", 100, My.Application.Info.DirectoryPath & "\78kMon.ini")

        ' Mono never raises SerialPort1.DataReceived, so there a timer reads the port instead.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            ' Passing components ties the timer's disposal to the form's container; every 50 ms
            ' the Tick checks for waiting bytes.
            MonoReceive = New System.Windows.Forms.Timer(components) With {.Interval = 50, .Enabled = True}
        End If


        'デフォルトの設定 
        For Each sp As String In My.Computer.Ports.SerialPortNames
            ' Only the port names present at startup are listed; the list is not refreshed later.
            ComboBox1.Items.Add(sp)
        Next
        ' Choosing the first port gives Button1 a usable name in ComboBox1.Text; with no ports the
        ' text stays empty, the PortName assignment in Button1_Click throws and its Catch reports
        ' it.
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' Picks a hex file, shows it in TextBox4, the source for Button9 and Button8, and saves it as
    ''' RAMFile, the source for Button13.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' A new dialog replaces the existing OpenFileDialog1 on each click.
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()

        With Me.OpenFileDialog1
            ''・[ファイルの種類]に表示される選択肢を指定する
            ''・指定しないとすべてのファイルが表示される
            .Filter =
                "hex (*.hex;*.txt)|*.hex;*.txt|" &
                "All files (*.*)|*.*"
            ' With single selection, FileNames holds exactly one entry after OK, so index 0 below
            ' is the chosen file.
            .Multiselect = False
            ''タイトルを設定する
            .Title = "My hex file Browser"
            .InitialDirectory = "c:\78k0\IOTest"
        End With

        ''ダイアログを表示する
        If Me.OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim selectedFiles As String() = Me.OpenFileDialog1.FileNames

        TextBox4.Text = selectedFiles(0)

        WritePrivateProfileString("FILE", "RAMFile", selectedFiles(0), My.Application.Info.DirectoryPath & "\78kMon.ini")
    End Sub

    ''' <summary>
    ''' Saves the window position and then ends the process at once with End, so form closing events
    ''' do not run.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Str puts a leading space before a non-negative value, so 100 is written as " 100".
        WritePrivateProfileString("FORM", "Form1.Left", Str(Me.Left), My.Application.Info.DirectoryPath & "\78kMon.ini")
        WritePrivateProfileString("FORM", "Form1.Top", Str(Me.Top), My.Application.Info.DirectoryPath & "\78kMon.ini")
        End
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Try
            ' Jumps the board to address 2000 through the monitor's jmp command.
            SerialPort1.Write("jmp 2000" + vbCr)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' The caption of Button1 serves as the connection state: 接続 means closed, so a click opens,
    ''' while 切断 means open, so a click closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If (Button1.Text = "接続") Then

            Try
                SerialPort1.PortName = ComboBox1.Text

                ' The port name is saved before the open is tried, so a failed open still records
                ' the choice for Button13.
                WritePrivateProfileString("COM", "PortName", ComboBox1.Text, My.Application.Info.DirectoryPath & "\78kMon.ini")

                If (SerialPort1.IsOpen) Then
                    MessageBox.Show("すでに" + SerialPort1.PortName + "は接続されています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                SerialPort1.Open()

                ' Reached only when Open succeeded; on failure the caption stays 接続 and the next
                ' click tries again.
                Button1.Text = "切断"

                Try
                    'データを送信する必要があります。 コマンドプロンプトを出す
                    SerialPort1.Write(vbCr)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Catch ex As Exception
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try
        Else
            ' The caption changes back only if the port really was open and has been closed.
            If (SerialPort1.IsOpen) Then
                SerialPort1.Close()
                Button1.Text = "接続"
            End If
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            ' Starts the RAM program at f000.
            SerialPort1.Write("jmp f000" + vbCr)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' TextBox2 is sent exactly as typed, with no check that it holds an address.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            ' Starts the program at the address in TextBox2.
            SerialPort1.Write("jmp " & TextBox2.Text & vbCr)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clears the display so the dump reply is the only text shown, then sends dump with the start
    ''' from TextBox7 as typed and the length from TextBox6 turned into hex. For example, 256 gives
    ''' Val 256 and Hex "100"; &amp;H20 gives 32 and "20"; a non-numeric entry gives "0".
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim strSend As String
        '前画面消去
        TextBox3.Text = ""
        strSend = "dump " & TextBox7.Text & " " & Hex(Val(TextBox6.Text)) & vbCr
        Try
            SerialPort1.Write(strSend)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Sends "load", then the whole text of the file named in TextBox4 in a single write; flag is
    ''' cleared, but nothing here waits for a reply.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim fileName As String

        Dim fs As FileStream
        ' The file is read in blocks of up to 4097 bytes, and the decoded blocks are joined into
        ' one string.
        Dim bs(4096) As Byte
        Dim readLength As Integer
        Dim utf As New UTF8Encoding(True)

        '初期化 
        TextBox3.Text = ""

        '読み込むテキストファイル 
        If (TextBox4.Text.Length = 0) Then
            MessageBox.Show("ファイルを指定してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBox4.Focus()
            Exit Sub
        End If

        fileName = TextBox4.Text

        If (System.IO.File.Exists(fileName) = False) Then
            MessageBox.Show("ファイルが見つかりません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBox4.Focus()
            Exit Sub
        End If

        fs = System.IO.File.Open(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

        flag = 0

        '書き込みモードにする
        Try
            ' This Catch does not exit, so the file is still read and its send is attempted after
            ' a failed "load".
            SerialPort1.Write("load" + vbCr)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Dim str As String = ""
        ' Read returns 0 only at end of file, which ends the loop; a short read just adds a
        ' shorter block.
        readLength = fs.Read(bs, 0, bs.Length)
        Do While readLength > 0
            str &= utf.GetString(bs, 0, readLength)
            readLength = fs.Read(bs, 0, bs.Length)
        Loop
        fs.Close()
        Try
            ' Write(String) converts the text with the port's Encoding property, whose default is
            ' ASCII.
            SerialPort1.Write(str)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Sends a hex file record by record for flash writing: a record runs from a colon to the next
    ''' line feed, and bytes 3 to 6 give its address. Records below limit go straight out; a record
    ''' at or past it first gets an end record and a reply from the board, after which limit moves
    ''' up one 0x400 block. After the file, end records are sent until limit passes &amp;H4000.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim strFileName As String
        Dim fs As FileStream
        Dim bs() As Byte
        Dim len As Long
        Dim count As Integer
        Dim start, [end], recordAddress As Integer
        Dim limit As Integer
        Dim waitEnd As Date

        '初期化 
        TextBox3.Text = ""
        '読み込むテキストファイル 


        If (TextBox4.Text.Length = 0) Then
            MessageBox.Show("ファイルを指定してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBox4.Focus()
            Exit Sub
        End If

        strFileName = TextBox4.Text

        If (System.IO.File.Exists(strFileName) = False) Then
            MessageBox.Show("ファイルが見つかりません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextBox4.Focus()
            Exit Sub
        End If


        fs = System.IO.File.Open(strFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        ' ReDim gives fs.Length + 1 elements, one more than the file; Read returns the real size,
        ' and the loop below stops at len - 1, so the extra zero byte is never scanned.
        ReDim bs(fs.Length) 'bytes
        len = fs.Length
        fs.Read(bs, 0, bs.Length)
        fs.Close()

        '書き込みモードにする
        Try
            SerialPort1.Write("flash" + vbCr)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' &H2400 is 9216; records below this address need no handshake.
        limit = &H2400 '8k+1k
        For count = 0 To len - 1
            If (Chr(bs(count)) = ":") Then
                start = count
                ' Characters 3 to 6 are the four hex digits of the record address; for
                ' ":10240000…", "2400" gives 9216. An address of 0000, as in the file's own end
                ' record, stops the scan.
                recordAddress = Val("&H" + Chr(bs(count + 3)) + Chr(bs(count + 4)) + Chr(bs(count + 5)) + Chr(bs(count + 6)))
                If (recordAddress = 0) Then Exit For
            ElseIf (bs(count) = &HA) Then
                ' The bytes sent run from the colon up to the line feed; in a file with CR LF line
                ' ends the record is sent with its CR and without the LF.
                [end] = count


                If (recordAddress < limit) Then
                    ' Write with a byte array sends the raw bytes from the file with no text
                    ' encoding.
                    SerialPort1.Write(bs, start, [end] - start)
                Else
                    ' Replies that have already come are read first, so that only data that comes
                    ' back after the end record ends the wait.
                    Do While (SerialPort1.BytesToRead > 0)
                        ' Under Mono the receive timer fires inside DoEvents, which is what drains
                        ' the buffer there.
                        My.Application.DoEvents()
                    Loop
                    ' Cleared just before the end record, so only a receive pass that starts after
                    ' it can end the wait.
                    flag = 0
                    SerialPort1.Write(":00000001FF" & vbCr)
                    ' This wait ends when data comes back from the board, or with an error after 5
                    ' seconds of silence. DoEvents keeps the form responsive meanwhile.
                    waitEnd = Now.AddSeconds(5)
                    Do While (flag = 0)
                        My.Application.DoEvents()
                        If (Now > waitEnd) Then
                            MessageBox.Show("ボードからの応答がありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Leaving here abandons the rest of the file, and no further records
                            ' are sent.
                            Exit Sub
                        End If
                    Loop
                    SerialPort1.Write(bs, start, [end] - start)
                    ' Advances one block per handshake. With limit at &H2400, a record at 2400 is
                    ' handshaken and limit goes to &H2800, so a record at 2410 is then sent
                    ' directly.
                    limit += &H400
                End If
            End If

        Next
        ' Handshakes each remaining block up to &H4000. If no record reached &H2400, this runs for
        ' 2400, 2800 and so on up to 4000, eight times.
        While (limit <= &H4000)
            Do While (SerialPort1.BytesToRead > 0)
                My.Application.DoEvents()
            Loop
            flag = 0
            SerialPort1.Write(":00000001FF" & vbCr)
            waitEnd = Now.AddSeconds(5)
            Do While (flag = 0)
                My.Application.DoEvents()
                If (Now > waitEnd) Then
                    MessageBox.Show("ボードからの応答がありません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Loop
            limit += &H400
        End While

    End Sub

    ''' <summary>
    ''' Sends wr with the address from TextBox1 and the value from TextBox5, both as typed and
    ''' separated by a space.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim strSend As String

        strSend = "wr " & TextBox1.Text & " " & TextBox5.Text & vbCr
        Try
            SerialPort1.Write(strSend)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        TextBox3.Text = ""
    End Sub


    ''' <summary>
    ''' Stores a bare file name, so File.Exists in Button13 resolves it against the current
    ''' directory.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        WritePrivateProfileString("FILE", "RAMFile", "S4_2.hex", My.Application.Info.DirectoryPath & "\78kMon.ini")
    End Sub

    ''' <summary>
    ''' Opens the port saved by Button1 if the caption shows it closed, then sends "load" and the
    ''' file saved as RAMFile, as Button9 does, without using TextBox4.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        ' Capacity and nSize are both 100, so a stored value longer than 99 characters comes back
        ' cut short.
        Dim rStr As New System.Text.StringBuilder("", 100)
        Dim fileName As String
        Dim fs As FileStream
        Dim bs(4096) As Byte
        Dim readLength As Integer
        Dim utf As New UTF8Encoding(True)

        ' "???" is the default returned for a missing key and serves as the not-set marker; a key
        ' that really holds "???" is treated the same way.
        GetPrivateProfileString("COM", "PortName", "???", rStr, 100, My.Application.Info.DirectoryPath & "\78kMon.ini")
        If (rStr.ToString() = "???") Then
            MessageBox.Show("COM番号を指定してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' When the port is already open it is used as is, and the name in the INI file is
            ' ignored.
            If (Button1.Text = "接続") Then
                Try
                    ' A failed Open leaves the caption unchanged; the load below still runs, and
                    ' its writes report the closed port.
                    SerialPort1.PortName = rStr.ToString
                    SerialPort1.Open()
                    Button1.Text = "切断"

                    Try
                        'データを送信する必要があります。 コマンドプロンプトを出す
                        SerialPort1.Write(vbCr)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try


            End If

            ' The same builder is reused; the call overwrites its contents with the RAMFile value.
            GetPrivateProfileString("FILE", "RAMFile", "???", rStr, 100, My.Application.Info.DirectoryPath & "\78kMon.ini")
            If (rStr.ToString() = "???") Then
                MessageBox.Show("ファイルを指定してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                fileName = rStr.ToString()

                If (System.IO.File.Exists(fileName) = False) Then
                    MessageBox.Show("ファイルが見つかりません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TextBox4.Focus()
                    Exit Sub
                End If

                fs = System.IO.File.Open(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)

                ' Cleared as in Button9_Click, though nothing here waits for flag.
                flag = 0
                '書き込みモードにする
                Try
                    SerialPort1.Write("load" + vbCr)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try


                Dim str As String = ""
                readLength = fs.Read(bs, 0, bs.Length)
                Do While readLength > 0
                    str &= utf.GetString(bs, 0, readLength)
                    readLength = fs.Read(bs, 0, bs.Length)
                Loop
                fs.Close()
                Try
                    SerialPort1.Write(str)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes to the console what Path.GetDirectoryName returns for three fixed paths, then clicks
    ''' Button6. The results are C:\mydir for both of the first two and Nothing for the root C:\.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim dirName As String
        Dim path As String
        Dim path2 As String
        Dim path3 As String

        path = "C:\mydir\myfile.ext"
        path2 = "C:\mydir\"
        path3 = "C:\"
        dirName = IO.Path.GetDirectoryName(path)
        Console.WriteLine("GetDirectoryName('{0}') returns '{1}'", path, dirName)

        dirName = IO.Path.GetDirectoryName(path2)
        Console.WriteLine("GetDirectoryName('{0}') returns '{1}'", path2, dirName)

        dirName = IO.Path.GetDirectoryName(path3)
        Console.WriteLine("GetDirectoryName('{0}') returns '{1}'", path3, dirName)
        ' PerformClick runs Button6_Click before this handler returns, which sends jmp f000.
        Button6.PerformClick()
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Try
            ' Sends the monitor command x on its own.
            SerialPort1.Write("x" + vbCr)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Lets the user pick a CSV file, shows its path in TextBox9, saves it as SRCFile and parses
    ''' it, then loads note_f.csv from the same folder into noteAry.
    ''' </summary>
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dim selectedFiles As String()
        Dim noteFileName As String
        ' The bounds are inclusive, giving 151 rows by 4 columns of Single.
        Dim noteAry(150, 3) As Single
        Dim i, j As Integer

        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        With Me.OpenFileDialog1
            ''・[ファイルの種類]に表示される選択肢を指定する
            ''・指定しないとすべてのファイルが表示される
            .Filter =
                "CSV (*.CSV)|*.csv|" &
                "All files (*.*)|*.*"
            .Multiselect = False
            ''タイトルを設定する
            .Title = "My CSV file Browser"
        End With
        ''ダイアログを表示する
        If Me.OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Try
            selectedFiles = Me.OpenFileDialog1.FileNames
            TextBox9.Text = selectedFiles(0)
            WritePrivateProfileString("FILE", "SRCFile", selectedFiles(0), My.Application.Info.DirectoryPath & "\78kMon.ini")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


        Using parser As TextFieldParser = New TextFieldParser(selectedFiles(0))
            parser.TextFieldType = FieldType.Delimited
            parser.SetDelimiters(",")
            Dim currentRow As String()

            ' Loop through all fields in the file.
            ' If any lines are corrupt, report an error and continue parsing.
            While Not parser.EndOfData
                Try
                    currentRow = parser.ReadFields()
                    Dim currentField As String
                    For Each currentField In currentRow

                    Next
                Catch ex As MalformedLineException
                    MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                End Try
            End While
        End Using

        ' The table file is taken from the chosen file's folder; picking D:\a\song.csv reads
        ' D:\a\note_f.csv.
        noteFileName = Path.GetDirectoryName(selectedFiles(0)) + "\note_f.csv"
        If (System.IO.File.Exists(noteFileName) = False) Then
            MessageBox.Show("ファイルが見つかりません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Using parser As TextFieldParser = New TextFieldParser(noteFileName)
            parser.TextFieldType = FieldType.Delimited
            parser.SetDelimiters(",")
            Dim currentRow As String()

            ' Loop through all fields in the file.
            ' If any lines are corrupt, report an error and continue parsing.
            i = 0
            ' i advances only after a row was read; a malformed line throws before i += 1, so it
            ' takes no row in the table.
            While Not parser.EndOfData
                Try
                    currentRow = parser.ReadFields()
                    j = 0
                    ' j restarts at 0 for every row. For example, the row 60,abc,1.5 stores 60, 0
                    ' and 1.5 in columns 0 to 2 and leaves column 3 at 0.
                    For Each currentField In currentRow
                        ' Val gives 0 for a field that is not numeric.
                        ' Values past the array's 151 rows or 4 columns are not kept.
                        If i <= 150 And j <= 3 Then noteAry(i, j) = Val(currentField)
                        j += 1
                    Next
                    i += 1
                Catch ex As MalformedLineException
                    MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                End Try
            End While
        End Using


    End Sub

End Class
