' Drives a serial-port key-press test bench from one Windows form. A timer polls the device, and
' the DataReceived handler gathers each reply into a frame. A frame is either checked as a
' handshake that fills the device identity fields, or decoded into three signed 16-bit channel
' values per key. Decoded values are drawn into a FlexCell grid, coloured against per-key
' minimum/maximum ranges, and copied into Sqldic under database column names. The shared Counter
' field links the two threads: every received frame resets it. After twenty-one silent ticks the
' timer writes the collected record to a local SQLite table and a MySQL table, clears it and
' resumes polling.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Threading
Imports TemperatureControlKeyPressTest.RuningLog

''' <summary>
''' Holds all test state in public fields that the serial receive thread and the UI thread both
''' touch; grid and label updates are moved to the UI thread through Control.Invoke.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Set True only while the port is being closed, so a DataReceived call that starts in that
    ''' window returns at once.
    ''' </summary>
    Public IsRead As Boolean = False
    ''' <summary>
    ''' True while SerialPort1_DataReceived is running; the disconnect path waits on it before
    ''' closing the port.
    ''' </summary>
    Public listening As Boolean = False
    ''' <summary>
    ''' Current test record keyed by database column name; the decoders overwrite entries frame by
    ''' frame, and Timer1_Tick saves and clears it.
    ''' </summary>
    Public Sqldic As Dictionary(Of String, String)
    ''' <summary>
    ''' Bytes gathered by one DataReceived call before they are copied out as a single frame.
    ''' </summary>
    Public recvBufferli As List(Of Byte)
    ''' <summary>
    ''' The CheckBox2 choice of whether a test starts with a handshake; IsAgreement is reset to it
    ''' after each test that produced data.
    ''' </summary>
    Public IsIsAgreement As Boolean = True
    ''' <summary>
    ''' True while replies go to ParseReceiveData as handshake frames; cleared once a handshake
    ''' succeeds, after which replies go to ProcessRecvData.
    ''' </summary>
    Public IsAgreement As Boolean = True
    ''' <summary>
    ''' Device details from the handshake reply, written into every saved record; mDevGuid holds the
    ''' identifier as space-separated hex.
    ''' </summary>
    Public mDevGuid As String = ""
    Public mDevName As String = ""
    Public mDevType As String = ""
    Public mDevappv As String = ""
    Public mDevbootv As String = ""
    ''' <summary>
    ''' Timer ticks since the last received frame; DataReceived sets it to 0, ParseReceiveData to
    ''' 22, and Timer1_Tick saves at 21 and sends a request above 25.
    ''' </summary>
    Public Counter As Integer = 0
    ''' <summary>
    ''' Chooses which of the two handshake frames the next poll sends; flipped after each handshake
    ''' send.
    ''' </summary>
    Public IsAB As Boolean = False
    ''' <summary>
    ''' Frames decoded since the last save; at 6 the release values are captured, and it stops
    ''' rising at 101.
    ''' </summary>
    Public ReleaseCounter As Integer
    ''' <summary>
    ''' Consecutive frames in which the tracked key was pressed, capped at 11; Triggerindex is that
    ''' key's 1-based index.
    ''' </summary>
    Public TriggerCounter As Integer
    Public Triggerindex As Integer
    ''' <summary>
    ''' Maps a key index, counted from 1, to the inclusive (minimum, maximum) range that all three
    ''' of its channel values are checked against.
    ''' </summary>
    Public pardic As Dictionary(Of Integer, (Integer, Integer))
    ''' <summary>
    ''' Root folder for the local SQLite database; Sqlitedbpath is built from it when the form is
    ''' created.
    ''' </summary>
    Public FileCPatrh = "C:\KeyPressTest"
    Public Sqlitedbpath As String = FileCPatrh & "\SQlitedb\test.db"
    Public SqliteTableName As String = "tempkeypresstest"
    Public DbConnString As String = "Server=db-server.example;Port=3307;Database=keypresstest;Uid=keypress_user;Pwd=<password>;charset=utf8;"
    ''' <summary>
    ''' Delegate types used with Control.Invoke, so a method called from the serial thread can run
    ''' again on the UI thread.
    ''' </summary>
    Public Delegate Sub delParsingCommandResponse(ByVal recvData As Byte(), ByVal gTable As FlexCell.Grid, ByVal gRicText As RichTextBox)
    Public Delegate Sub DelegatesetToolStripLabel2color(ByVal strtext As String, ByVal bcolor As Color, ByVal gRicText As RichTextBox)
    Public Delegate Sub DelegatesetToolStripLabel2color2(ByVal strtext As String, ByVal bcolor As Color, ByVal gRicText As RichTextBox, lab As Label)
    ''' <summary>
    ''' Lets only digits and Backspace into these boxes, because their text is later converted
    ''' directly to Integer.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox1.KeyPress, Text_Row.KeyPress, TextBox3.KeyPress
        e.Handled = Not $"0123456789{vbBack}".Contains(e.KeyChar)
    End Sub
    ''' <summary>
    ''' Rebuilds the grid for the entered row and column counts, then reloads the ranges from the
    ''' range boxes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        inintGrid2(Text_Row.Text, TextBox2.Text)
        Button3_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Lays the grid out with two rows and three columns per key. The upper row is one merged cell
    ''' holding the key name; the lower row holds the CH1, CH2 and CH3 values, which
    ''' ParsingCommandResponse2 writes at columns 3c-2, 3c-1 and 3c. Row 0 and column 0 are hidden
    ''' so grid coordinates start at 1; 2 rows and 3 columns give 5 rows and 10 columns.
    ''' </summary>
    Public Sub inintGrid2(r As Integer, c As Integer)
        Grid1.NewFile()
        Grid1.Rows = (r * 2) + 1
        Grid1.Cols = (c * 3) + 1
        ' Splits the width, less a 30-pixel margin, among the visible columns; a 930-pixel grid
        ' with 3 key columns gives 9 columns of 100 pixels.
        Dim WidthC As Integer = (Grid1.Width - 30) / (c * 3)
        With Grid1
            .DefaultRowHeight = 70
            .Row(0).Visible = False
            For a As Integer = 0 To Grid1.Cols - 1
                If a = 0 Then
                    .Column(0).Visible = False
                    .Column(a).Width = 0
                Else
                    .Column(a).Width = WidthC
                    .Column(a).Alignment = FlexCell.AlignmentEnum.GeneralMiddleCenter


                End If

            Next
        End With
        ' Odd grid rows (1, 3, 5...) are key name rows and even rows are value rows.
        For i As Integer = 1 To r * 2
            For a As Integer = 1 To c
                If (i - 1) Mod 2 = 0 Then
                    ' The label number is a + c × the row-pair index, as ParsingCommandResponse2
                    ' numbers the keys. For example, with 3 columns, grid row 3, group 2 gives KEY-5.
                    Grid1.Cell(i, (a * 3) - 2).Text = $"KEY-{a + c * (i - 1) / 2}"
                    ' Merges the key's three columns into one name cell and draws its borders; the
                    ' value row below only gets borders.
                    Grid1.Range(i, (a * 3) - 2, i, (a * 3)).MergeCells = True
                    Grid1.Range(i, (a * 3) - 2, i, (a * 3)).Borders(FlexCell.EdgeEnum.Outside) = FlexCell.LineStyleEnum.Solid
                    Grid1.Range(i, (a * 3) - 2, i, (a * 3)).Borders(FlexCell.EdgeEnum.Inside) = FlexCell.LineStyleEnum.Solid

                Else

                    Grid1.Range(i, (a * 3) - 2, i, (a * 3)).Borders(FlexCell.EdgeEnum.Outside) = FlexCell.LineStyleEnum.Solid
                    Grid1.Range(i, (a * 3) - 2, i, (a * 3)).Borders(FlexCell.EdgeEnum.Inside) = FlexCell.LineStyleEnum.Solid
                End If
            Next
        Next
        ' Bold 40-point text for every visible cell, set after the layout so it covers both kinds
        ' of row.
        Grid1.Range(1, 1, Grid1.Rows - 1, Grid1.Cols - 1).FontBold = True
        Grid1.Range(1, 1, Grid1.Rows - 1, Grid1.Cols - 1).FontSize = 40


    End Sub
    ''' <summary>
    ''' Alternative layout with four rows and two columns per key, matching the cell addresses
    ''' ParsingCommandResponse writes. A merged name row is followed by three rows labelled CH_1 to
    ''' CH_3, with each value in the even column. 2 rows and 3 columns give 9 rows and 7 columns.
    ''' </summary>
    Public Sub inintGrid1(r As Integer, c As Integer)
        Grid1.NewFile()
        Grid1.Rows = (r * 4) + 1
        Grid1.Cols = (c * 2) + 1
        Dim WidthC As Integer = (Grid1.Width - 30) / (c * 2)
        With Grid1
            .DefaultRowHeight = 70
            .Row(0).Visible = False
            For a As Integer = 0 To Grid1.Cols - 1
                If a = 0 Then
                    .Column(0).Visible = False
                    .Column(a).Width = 0
                Else
                    ' Even columns hold values and odd columns hold channel labels, so 50 pixels
                    ' move from each label column to its value column.
                    If a Mod 2 = 0 Then
                        .Column(a).Width = WidthC + 50
                    Else
                        .Column(a).Width = WidthC - 50
                    End If


                    .Column(a).Alignment = FlexCell.AlignmentEnum.GeneralMiddleCenter


                End If

            Next
        End With
        For i As Integer = 1 To r * 4
            For a As Integer = 1 To c
                ' Every fourth row from row 1 is a name row, so (i-1)/4 is a whole number; row 5
                ' with 3 columns and group 1 gives KEY-4.
                If (i - 1) Mod 4 = 0 Then
                    Grid1.Cell(i, (a * 2) - 1).Text = $"KEY-{a + c * (i - 1) / 4}"

                    Grid1.Range(i, (a * 2) - 1, i, (a * 2)).MergeCells = True
                    ' The border range spans the name row and its three channel rows, boxing the
                    ' whole key.
                    Grid1.Range(i, (a * 2) - 1, i + 3, (a * 2)).Borders(FlexCell.EdgeEnum.Outside) = FlexCell.LineStyleEnum.Solid
                    Grid1.Range(i, (a * 2) - 1, i + 3, (a * 2)).Borders(FlexCell.EdgeEnum.Inside) = FlexCell.LineStyleEnum.Solid

                Else
                    ' Rows after a name row are labelled in turn: row 2 gives (2+3) Mod 4 = 1, so
                    ' CH_1, and row 4 gives CH_3.
                    Grid1.Cell(i, (a * 2) - 1).Text = $"CH_{(i + 3) Mod 4}"
                End If
            Next
        Next
        Grid1.Range(1, 1, Grid1.Rows - 1, Grid1.Cols - 1).FontBold = True
        Grid1.Range(1, 1, Grid1.Rows - 1, Grid1.Cols - 1).FontSize = 40


    End Sub


    ''' <summary>
    ''' Refreshes the port list each time the list opens, so newly attached adapters appear.
    ''' </summary>
    Private Sub Cbo_Port_DropDown(sender As Object, e As EventArgs) Handles Cbo_Port.DropDown
        Cbo_Port.Items.Clear()
        Cbo_Port.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())

    End Sub


    ''' <summary>
    ''' Toggles on the button caption: "Disconnect" means the port is open and runs the close path;
    ''' any other caption opens the port.
    ''' </summary>
    Private Sub Btn_OpenPort_Click(sender As Object, e As EventArgs) Handles Btn_OpenPort.Click

        If Btn_OpenPort.Text = "Disconnect" Then
            '---------------------------------------------------------组态修增 2020年0222-------------
            Btn_OpenPort.Text = "Connect"
            Btn_OpenPort.BackColor = Color.Transparent
            Cbo_Port.Enabled = True
            Cbo_Baud.Enabled = True
            '----------------------------------------------------------------------------------------
            Try

                ' IsRead makes any newly raised DataReceived return at once, and the loop waits
                ' for a call already running. DoEvents keeps the UI thread pumping messages,
                ' because that call may be blocked in Control.Invoke waiting for the UI thread;
                ' without it both threads would wait on each other.
                If SerialPort1.IsOpen Then
                    IsRead = True
                    While listening
                        Application.DoEvents()
                        Thread.Sleep(10)
                    End While
                    Thread.Sleep(10)
                    ' Drops unread bytes so they cannot show up as a stale frame after
                    ' reconnecting.
                    SerialPort1.DiscardInBuffer()
                    SerialPort1.Close()
                    IsRead = False

                End If

            Catch ex As Exception
                MsgBox("关闭连接失败！")

            End Try
        Else
            ' The button and combo boxes are switched before opening, so on failure the recursive
            ' call below sees "Disconnect", takes the close path and restores them.
            IsRead = False
            Btn_OpenPort.Text = "Disconnect"
            Btn_OpenPort.BackColor = Color.Red
            Cbo_Port.Enabled = False

            Cbo_Baud.Enabled = False
            Try
                ' Closes any open port first, because SerialPort refuses a new PortName while
                ' open.
                If SerialPort1.IsOpen Then
                    SerialPort1.Close()

                End If

                SerialPort1.PortName = Cbo_Port.Text
                SerialPort1.BaudRate = CInt(Cbo_Baud.Text)
                SerialPort1.Open()
            Catch ex As Exception
                MsgBox("创建连接失败！")
                Btn_OpenPort_Click(Nothing, Nothing)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Startup order matters: Button1 builds the grid and loads the ranges from the text boxes,
    ''' GetMeSeting then replaces them with any saved ranges, and ClearDeviceform makes sure the
    ''' SQLite table exists before the first save.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = $"{Application.ProductName} {Application.ProductVersion}"
        ' Selects the fourth entry of the baud list as the default.
        Cbo_Baud.SelectedIndex = 3
        recvBufferli = New List(Of Byte)
        Counter = 0
        pardic = New Dictionary(Of Integer, (Integer, Integer))

        Sqldic = New Dictionary(Of String, String)
        Timer1.Start()
        Button1.PerformClick()
        GetMeSeting()
        ClearDeviceform()
    End Sub

    ''' <summary>
    ''' Restores the last port name and the saved ranges; the ranges are replaced only when a saved
    ''' JSON string exists, otherwise those from the text boxes stay.
    ''' </summary>
    Public Sub GetMeSeting()
        My.Settings.Reload()
        If String.IsNullOrEmpty(My.Settings.SerialPortName) = False Then
            Cbo_Port.Text = My.Settings.SerialPortName
        End If
        If String.IsNullOrEmpty(My.Settings.scope) = False Then

            ' The JSON is the text SaveMeSeting wrote from pardic, so its keys and (minimum,
            ' maximum) pairs come back unchanged.
            pardic = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of Integer, (Integer, Integer)))(My.Settings.scope)

        End If
    End Sub

    ''' <summary>
    ''' Stores the port name and the current ranges as JSON; called when the form closes.
    ''' </summary>
    Public Sub SaveMeSeting()
        My.Settings.SerialPortName = Cbo_Port.Text
        My.Settings.scope = Newtonsoft.Json.JsonConvert.SerializeObject(pardic)
        My.Settings.Save()

    End Sub
    ''' <summary>
    ''' Runs on a serial-port thread, not the UI thread; all bytes collected in one call are treated
    ''' as one frame.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' Marks itself as listening before it checks IsRead, so the close path, which sets IsRead
        ' and then waits on listening, either waits for this handler or makes it return.
        listening = True
        If IsRead Then
            listening = False
            Exit Sub
        End If
        Dim datalen As Integer = 0
        Dim data As Byte()

        Try
            ' Each pass reads the bytes present, and the 5 ms pause gives the rest of a frame time
            ' to arrive. The frame ends at the first pass after which no bytes are waiting.
            Do
                datalen = SerialPort1.BytesToRead
                ' A call with nothing to read, such as one raised for bytes an earlier call
                ' already took, ends without a frame.
                If datalen <= 0 Then
                    listening = False
                    Exit Sub
                End If
                ReDim data(datalen - 1)
                If SerialPort1.IsOpen Then
                    SerialPort1.Read(data, 0, datalen)
                End If

                '接收数据
                recvBufferli.AddRange(data)


                Thread.Sleep(5)


            Loop While SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0
            If recvBufferli.Count > 0 Then

                '接收完成一条命令
                '拷贝
                Dim cmd(recvBufferli.Count - 1) As Byte
                ' Copies the bytes out so the buffer can be cleared for the next frame.
                Array.Copy(recvBufferli.ToArray, 0, cmd, 0, cmd.Length)
                '清除缓存
                recvBufferli.Clear()
                ' A received frame restarts the silence count, which delays both the timer's save
                ' and its next poll.
                Counter = 0
                OutputLogsToTheControl(RichTextBox1, New RuningLogConfig($"RX:{ByteToString(cmd)}", Color.Blue), 1)
                ' A True result from ParseReceiveData ends handshake mode, so every later frame is
                ' length-checked and decoded by ProcessRecvData.
                If IsAgreement Then

                    Dim isReady = ParseReceiveData(cmd)
                    IsAgreement = Not isReady

                Else
                    ProcessRecvData(cmd)
                End If

            End If
            listening = False
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Clears listening on failure too, so a disconnect in progress does not wait forever.
            listening = False
            OutputLogsToTheControl(RichTextBox1, New RuningLogConfig($"串口接收数据失败,原因:{ex.Message}", Color.Red), 1)
        End Try


    End Sub

    ''' <summary>
    ''' Checks a handshake reply and extracts the device identity. The frame's byte sum must be 0xFF
    ''' mod 256 (SumAndMod returns 0). With byte 7 = 0xC0, byte 1's low nibble 0x1 or 0xA and byte 3
    ''' = 1, it reads a length-prefixed identifier at byte 11, a length-prefixed ASCII name after
    ''' it, and single-byte versions and type. It returns True on that success and for any
    ''' checksum-valid frame whose byte 7 is not 0xC0.
    ''' </summary>
    Public Function ParseReceiveData(data As Byte()) As Boolean
        Dim sum As Byte = SumAndMod(data)
        If sum = &H0 Then
            If data(7) = &HC0 Then
                If (((data(1) And &HF) = &H1) OrElse ((data(1) And &HF) = &HA)) AndAlso data(3) = &H1 Then
                    ' Example: with byte 11 = 4 the identifier is bytes 12 to 15, the name length
                    ' is byte 16 and the name starts at byte 17.
                    Dim d_uuid_len As Integer = data(11)
                    Dim d_uuid As Byte() = New Byte(d_uuid_len - 1) {}
                    Array.Copy(data, 12, d_uuid, 0, d_uuid.Length)
                    d_uuid_len += 12
                    Dim name_len As Integer = data(d_uuid_len)
                    Dim name As Byte() = New Byte(name_len - 1) {}
                    Array.Copy(data, d_uuid_len + 1, name, 0, name.Length)
                    Me.mDevName = System.Text.Encoding.ASCII.GetString(name).Trim().Replace(vbNullChar, "")
                    Me.mDevGuid = ByteArrayToHexString(d_uuid)
                    mDevappv = CStr(data(10))
                    mDevbootv = CStr(data(9))
                    mDevType = CStr(data(2))

                    ' Jumps straight into the polling range, so the first data request goes out
                    ' four ticks later instead of after the full silence wait.
                    Counter = 22
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Formats bytes as upper-case hex pairs separated by single spaces, so {0x0A, 0xFF} gives "0A
    ''' FF"; null or empty input gives "".
    ''' </summary>
    Public Shared Function ByteArrayToHexString(bytes As Byte()) As String
        If bytes Is Nothing OrElse bytes.Length = 0 Then
            Return ""
        End If
        Dim hexChars = ""
        For Each b As Byte In bytes
            hexChars += b.ToString("X2") & " "
        Next
        Return hexChars.Trim()
    End Function
    ''' <summary>
    ''' Adds every byte, keeping only the low 8 bits at each step, and returns 0xFF minus that sum.
    ''' For 01 02 03 the sum is 6 and the result 0xF9. A result of 0 means the bytes sum to 0xFF mod
    ''' 256.
    ''' </summary>
    Public Shared Function SumAndMod(dataPacket As Byte()) As Byte
        Dim checksum As Integer
        For i As Integer = 0 To dataPacket.Length - 1
            checksum += dataPacket(i)
            checksum = checksum And &HFF
        Next
        Return CByte(&HFF - checksum)
    End Function
    ''' <summary>
    ''' Accepts a data frame only if it is 18 bytes per key plus 4 long and starts with carriage
    ''' return and line feed (13, 10); 6 keys need 112 bytes. Other lengths are logged in red, and a
    ''' frame of the right length with another start is dropped without a log entry.
    ''' </summary>
    Private Sub ProcessRecvData(recvData As Byte())
        Dim ri As Integer = Text_Row.Text

        Dim ci As Integer = TextBox2.Text
        Dim keyCounts As Integer = TextBox16.Text
        ' The value read from Text_Row is replaced here by the expected frame length.
        ri = (keyCounts * 18) + 4

        If recvData.Length = ri Then
            If recvData(0) = 13 AndAlso recvData(1) = 10 Then
                ParsingCommandResponse2(recvData, Grid1, RichTextBox1)

            End If
        Else
            OutputLogsToTheControl(RichTextBox1, New RuningLogConfig($"接收数据长度异常，接收长度{recvData.Length},实际长度{ri}", Color.Red), 1)

        End If
    End Sub

    ''' <summary>
    ''' Timer state machine on Counter, active only while the port is open. While frames arrive
    ''' Counter stays near 0; after silence it reaches 21, where the test's record is saved and the
    ''' per-test counters reset. Above 25 a request is sent and Counter drops to 22, then becomes 23
    ''' in the same tick. Later ticks see 24, 25 and 26, so a request goes out every fourth silent
    ''' tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If SerialPort1.IsOpen Then
            If Counter > 20 Then
                If Counter > 25 Then

                    Dim data As Byte()
                    ' In handshake mode the two handshake frames alternate from send to send;
                    ' otherwise the fixed data request frame is sent.
                    If IsAgreement Then
                        If IsAB Then
                            data = HexStringToByteArray("01 01 FF FF 0C 00 48 C0 00 04 E4 03")
                        Else
                            data = HexStringToByteArray("01 0A FF FF 0C 00 3F C0 00 04 E4 03")
                        End If
                        IsAB = Not IsAB
                    Else
                        data = HexStringToByteArray("AF 01 07 4A 03 01 FA")
                    End If


                    OutputLogsToTheControl(RichTextBox1, New RuningLogConfig($"TX:{ByteToString(data)}", Color.Green), 1)
                    ' Discards bytes still waiting to be sent, so each request goes out alone.
                    SerialPort1.DiscardOutBuffer()
                    SerialPort1.Write(data, 0, data.Length)
                    Counter = 22
                Else

                End If
                ' Counter 21 is reached once per silent spell, because sends reset it to 22 and
                ' only a received frame brings it back below 21.
                If Counter = 21 Then
                    ReleaseCounter = 0
                    TriggerCounter = 0
                    Triggerindex = 0
                    ' The device fields are added with Add only here, and Sqldic is cleared right
                    ' after, so these keys are never present already; the record is written only
                    ' when CheckBox1 is ticked.
                    If Sqldic.Count > 0 Then

                        If CheckBox1.Checked Then

                            Sqldic.Add("CreateTime", Now.ToString("yyyy-MM-dd HH:mm:ss"))
                            Sqldic.Add("GUID", Me.mDevGuid)
                            Sqldic.Add("DevName", Me.mDevName)
                            Sqldic.Add("DevAppVersions", Me.mDevappv)
                            Sqldic.Add("DevBootVersions", Me.mDevbootv)
                            Sqldic.Add("DevType", Me.mDevType)

                            InsertDeviceform(Sqldic)
                            WriteTomysql(Sqldic)

                        End If

                        ' Returns to handshake mode for the next test when CheckBox2 is ticked;
                        ' this happens only after a test that produced data.
                        IsAgreement = IsIsAgreement
                    End If

                    ' Cleared whether or not it was saved, so the next test starts with an empty
                    ' record.
                    Sqldic.Clear()
                End If
            End If
            Counter += 1
        End If
    End Sub

    ''' <summary>
    ''' Stops polling, closes the port through the button's close path if it is open, then saves the
    ''' settings.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Stop()
        If Btn_OpenPort.Text = "Disconnect" Then Btn_OpenPort.PerformClick()
        SaveMeSeting()
    End Sub
    ''' <summary>
    ''' Hex text used in logs and ClosingRemarks: each byte becomes two upper-case hex digits with a
    ''' space in front, so {13, 10} gives " 0D 0A" with a leading space.
    ''' </summary>
    Public Shared Function ByteToString(databuff As Byte()) As String
        Dim a As String = String.Empty
        For i As Integer = 0 To databuff.Length - 1
            a += $" {ByteToHex(databuff(i)).PadLeft(2, "0"c)}"
        Next

        Return a
    End Function
    ''' <summary>
    ''' Parses hex text such as "0a 1B" into {0x0A, 0x1B}; spaces are removed first, so the digit
    ''' count must be even or Substring throws.
    ''' </summary>
    Public Shared Function HexStringToByteArray(hex As String) As Byte()
        Dim byteList As New List(Of Byte)

        hex = hex.Replace(" ", "").Trim().ToUpper()
        For i As Integer = 0 To hex.Length - 1 Step 2
            Dim byteHex As String = hex.Substring(i, 2)
            byteList.Add(Convert.ToByte(byteHex, 16))
        Next

        Return byteList.ToArray()
    End Function
    Public Shared Function ByteToHex(b As Byte) As String
        Return b.ToString("X2")
    End Function
    ''' <summary>
    ''' Decoder for the four-rows-per-key layout from inintGrid1, run again on the UI thread through
    ''' Invoke when called from the serial thread. For each key it writes the three values into its
    ''' CH rows. Value and label cells turn green inside pardic's range and orange-red outside it,
    ''' and turn white when the key is not pressed. Trigger, release and ClosingRemarks values go
    ''' into Sqldic as in ParsingCommandResponse2.
    ''' </summary>
    Public Sub ParsingCommandResponse(recvData As Byte(), gTable As FlexCell.Grid, gRicText As RichTextBox)
        If gRicText.InvokeRequired Then
            Dim d As New delParsingCommandResponse(AddressOf ParsingCommandResponse)
            gRicText.Invoke(d, New Object() {recvData, gTable, gRicText})
        Else
            Dim ri As Integer = Text_Row.Text

            Dim ci As Integer = TextBox2.Text

            Dim Index As Integer
            Dim ch1Value As Int16
            Dim ch2Value As Int16
            Dim ch3Value As Int16
            Dim rawKeyMask As Int16
            Dim keyMask As Int32
            Dim keyCounts As Integer = TextBox16.Text
            For r As Integer = 1 To ri
                For c As Integer = 1 To ci
                    Index = (r - 1) * ci + c
                    If Index > keyCounts Then
                        Continue For
                    End If
                    ch1Value = recvData(4 + ((Index * 18) - 2) - 12)
                    ch1Value <<= 8

                    ch1Value = ch1Value + recvData(4 + ((Index * 18) - 1) - 12)
                    gTable.Cell((r * 4) - 2, c * 2).Text = ch1Value

                    ch2Value = recvData(4 + ((Index * 18) - 2 - 6))
                    ch2Value <<= 8
                    ch2Value = ch2Value + recvData(4 + ((Index * 18) - 1 - 6))
                    gTable.Cell((r * 4) - 1, c * 2).Text = ch2Value
                    ch3Value = recvData(4 + ((Index * 18) - 2))
                    ch3Value <<= 8

                    ch3Value = ch3Value + recvData(4 + ((Index * 18) - 1))


                    gTable.Cell((r * 4), c * 2).Text = ch3Value
                    rawKeyMask = recvData(2)
                    rawKeyMask <<= 8

                    rawKeyMask = rawKeyMask + recvData(3)
                    keyMask = rawKeyMask


                    If (keyMask >> (Index - 1)) And 1 Then
                        gTable.Cell((r * 4) - 3, c * 2 - 1).BackColor = Color.Green


                        If pardic(Index).Item1 <= ch1Value AndAlso ch1Value <= pardic(Index).Item2 Then
                            gTable.Cell((r * 4) - 2, c * 2).BackColor = Color.Green
                            gTable.Cell((r * 4) - 2, c * 2 - 1).BackColor = Color.Green
                        Else
                            gTable.Cell((r * 4) - 2, c * 2).BackColor = Color.OrangeRed
                            gTable.Cell((r * 4) - 2, c * 2 - 1).BackColor = Color.OrangeRed
                        End If

                        If pardic(Index).Item1 <= ch2Value AndAlso ch2Value <= pardic(Index).Item2 Then
                            gTable.Cell((r * 4) - 1, c * 2).BackColor = Color.Green
                            gTable.Cell((r * 4) - 1, c * 2 - 1).BackColor = Color.Green
                        Else
                            gTable.Cell((r * 4) - 1, c * 2).BackColor = Color.OrangeRed
                            gTable.Cell((r * 4) - 1, c * 2 - 1).BackColor = Color.OrangeRed
                        End If

                        If pardic(Index).Item1 <= ch3Value AndAlso ch3Value <= pardic(Index).Item2 Then
                            gTable.Cell((r * 4), c * 2).BackColor = Color.Green
                            gTable.Cell((r * 4), c * 2 - 1).BackColor = Color.Green
                        Else
                            gTable.Cell((r * 4), c * 2).BackColor = Color.OrangeRed
                            gTable.Cell((r * 4), c * 2 - 1).BackColor = Color.OrangeRed
                        End If
                        '触发差
                        If Triggerindex = Index Then
                            setToolStripLabel2color2(Index, Color.Black, RichTextBox1, Label18)
                            If TriggerCounter = 4 Then
                                Dim Trigger_Differences = $"{ch1Value},{ch2Value},{ch3Value}"
                                ' Unlike ParsingCommandResponse2, Label17 shows the three values
                                ' one per line.
                                setToolStripLabel2color2(Trigger_Differences.Replace(",", vbLf), Color.Black, RichTextBox1, Label17)


                                Dim key = $"key{Index}_CH1_Trigger_Difference"
                                If Sqldic.ContainsKey(key) Then
                                    Sqldic(key) = CStr(ch1Value)
                                Else
                                    Sqldic.Add(key, CStr(ch1Value))
                                End If

                                key = $"key{Index}_CH2_Trigger_Difference"
                                If Sqldic.ContainsKey(key) Then
                                    Sqldic(key) = CStr(ch2Value)
                                Else
                                    Sqldic.Add(key, CStr(ch2Value))
                                End If

                                key = $"key{Index}_CH3_Trigger_Difference"
                                If Sqldic.ContainsKey(key) Then
                                    Sqldic(key) = CStr(ch3Value)
                                Else
                                    Sqldic.Add(key, CStr(ch3Value))
                                End If


                            Else

                            End If
                            If TriggerCounter <= 10 Then
                                TriggerCounter += 1
                            End If
                        Else
                            setToolStripLabel2color2("", Color.Black, RichTextBox1, Label18)
                            setToolStripLabel2color2("", Color.Black, RichTextBox1, Label17)
                            Triggerindex = Index
                            TriggerCounter = 0
                        End If

                    Else
                        gTable.Cell((r * 4) - 3, c * 2 - 1).BackColor = Color.White
                        gTable.Cell((r * 4) - 2, c * 2).BackColor = Color.White
                        gTable.Cell((r * 4) - 2, c * 2 - 1).BackColor = Color.White
                        gTable.Cell((r * 4) - 1, c * 2).BackColor = Color.White
                        gTable.Cell((r * 4) - 1, c * 2 - 1).BackColor = Color.White
                        gTable.Cell((r * 4), c * 2).BackColor = Color.White
                        gTable.Cell((r * 4), c * 2 - 1).BackColor = Color.White
                    End If
                    If ReleaseCounter = 6 Then
                        Dim key = $"key{Index}_CH1_Release_Difference"
                        If Sqldic.ContainsKey(key) Then
                            Sqldic(key) = CStr(ch1Value)
                        Else
                            Sqldic.Add(key, CStr(ch1Value))
                        End If

                        key = $"key{Index}_CH2_Release_Difference"
                        If Sqldic.ContainsKey(key) Then
                            Sqldic(key) = CStr(ch2Value)
                        Else
                            Sqldic.Add(key, CStr(ch2Value))
                        End If

                        key = $"key{Index}_CH3_Release_Difference"
                        If Sqldic.ContainsKey(key) Then
                            Sqldic(key) = CStr(ch3Value)
                        Else
                            Sqldic.Add(key, CStr(ch3Value))
                        End If
                    End If
                Next

            Next
            Dim Sqlkey = "ClosingRemarks"
            If Sqldic.ContainsKey(Sqlkey) Then
                Sqldic(Sqlkey) = ByteToString(recvData)
            Else
                Sqldic.Add(Sqlkey, ByteToString(recvData))
            End If
            If ReleaseCounter > 100 Then
                Exit Sub
            End If
            ReleaseCounter += 1
        End If
    End Sub
    ''' <summary>
    ''' Decoder for the two-rows-per-key grid from inintGrid2, reached from ProcessRecvData and run
    ''' again on the UI thread through a synchronous Invoke. Keys are numbered row by row as
    ''' (r-1)*ci + c, and indexes above the TextBox16 count are skipped. Each pressed key's values
    ''' are coloured against pardic(Index), which must have an entry for every pressed index.
    ''' Trigger and release values and the raw frame are copied into Sqldic for the next save.
    ''' </summary>
    Public Sub ParsingCommandResponse2(recvData As Byte(), gTable As FlexCell.Grid, gRicText As RichTextBox)
        If gRicText.InvokeRequired Then
            Dim d As New delParsingCommandResponse(AddressOf ParsingCommandResponse2)
            gRicText.Invoke(d, New Object() {recvData, gTable, gRicText})
        Else
            Dim ri As Integer = Text_Row.Text

            Dim ci As Integer = TextBox2.Text

            Dim Index As Integer
            Dim ch1Value As Int16
            Dim ch2Value As Int16
            Dim ch3Value As Int16
            Dim rawKeyMask As Int16
            Dim keyMask As Int32
            Dim keyCounts As Integer = TextBox16.Text
            Dim InRangeCount As Integer
            Dim BelowCount As Integer
            Dim AboveCount As Integer
            For r As Integer = 1 To ri
                For c As Integer = 1 To ci
                    Index = (r - 1) * ci + c
                    If Index > keyCounts Then
                        Continue For
                    End If
                    ' Each key owns 18 bytes after the 4-byte header, and its channels are
                    ' big-endian pairs at Index*18-10, Index*18-4 and Index*18+2. Key 1 uses bytes
                    ' 8-9, 14-15 and 20-21; key 6 ends at bytes 110-111, the end of a 112-byte
                    ' frame.
                    ch1Value = recvData(4 + ((Index * 18) - 2) - 12)
                    ' Shifting the high byte inside an Int16 makes the value signed: bytes FF FE
                    ' give -2, and bytes 01 2C give 300.
                    ch1Value <<= 8

                    ch1Value = ch1Value + recvData(4 + ((Index * 18) - 1) - 12)
                    gTable.Cell((r * 2), (c * 3) - 2).Text = ch1Value

                    ch2Value = recvData(4 + ((Index * 18) - 2 - 6))
                    ch2Value <<= 8
                    ch2Value = ch2Value + recvData(4 + ((Index * 18) - 1 - 6))
                    gTable.Cell((r * 2), (c * 3) - 1).Text = ch2Value
                    ch3Value = recvData(4 + ((Index * 18) - 2))
                    ch3Value <<= 8

                    ch3Value = ch3Value + recvData(4 + ((Index * 18) - 1))


                    gTable.Cell((r * 2), c * 3).Text = ch3Value
                    ' Bytes 2 and 3 form a 16-bit mask of pressed keys, with bit Index-1 for each
                    ' key; bytes 00 05 mean keys 1 and 3 are pressed.
                    rawKeyMask = recvData(2)
                    rawKeyMask <<= 8

                    rawKeyMask = rawKeyMask + recvData(3)
                    keyMask = rawKeyMask


                    ' A non-zero And result counts as True, so a set bit marks the key as pressed.
                    If (keyMask >> (Index - 1)) And 1 Then
                        InRangeCount = 0
                        BelowCount = 0
                        AboveCount = 0
                        ' A value inside the inclusive range turns green, above it orange-red and
                        ' below it black; the three counters tally these results for the key's
                        ' name cell.
                        If pardic(Index).Item1 <= ch1Value AndAlso ch1Value <= pardic(Index).Item2 Then
                            gTable.Cell((r * 2), c * 3 - 2).ForeColor = Color.Green
                            InRangeCount += 1
                        Else
                            If ch1Value > pardic(Index).Item2 Then
                                gTable.Cell((r * 2), c * 3 - 2).ForeColor = Color.OrangeRed
                                AboveCount += 1

                            ElseIf ch1Value < pardic(Index).Item1 Then
                                gTable.Cell((r * 2), c * 3 - 2).ForeColor = Color.Black
                                BelowCount += 1
                            End If

                        End If

                        If pardic(Index).Item1 <= ch2Value AndAlso ch2Value <= pardic(Index).Item2 Then
                            gTable.Cell((r * 2), (c * 3) - 1).ForeColor = Color.Green
                            InRangeCount += 1
                        Else
                            If ch2Value > pardic(Index).Item2 Then
                                gTable.Cell((r * 2), (c * 3) - 1).ForeColor = Color.OrangeRed
                                AboveCount += 1
                            ElseIf ch2Value < pardic(Index).Item1 Then
                                gTable.Cell((r * 2), (c * 3) - 1).ForeColor = Color.Black
                                BelowCount += 1
                            End If
                        End If

                        If pardic(Index).Item1 <= ch3Value AndAlso ch3Value <= pardic(Index).Item2 Then
                            gTable.Cell((r * 2), c * 3).ForeColor = Color.Green
                            InRangeCount += 1
                        Else
                            If ch3Value > pardic(Index).Item2 Then
                                gTable.Cell((r * 2), c * 3).ForeColor = Color.OrangeRed
                                AboveCount += 1

                            ElseIf ch3Value < pardic(Index).Item1 Then
                                gTable.Cell((r * 2), c * 3).ForeColor = Color.Black
                                BelowCount += 1
                            End If
                        End If
                        ' Name cell colour: green when at least two channels are in range, else
                        ' orange-red when at least two are above, else green when exactly one is
                        ' below, else white. One in, one above and one below gives green from the
                        ' third test; one in and two below gives white.
                        If InRangeCount >= 2 Then
                            gTable.Cell((r * 2) - 1, c * 3 - 2).BackColor = Color.Green
                        ElseIf AboveCount >= 2 Then
                            gTable.Cell((r * 2) - 1, c * 3 - 2).BackColor = Color.OrangeRed
                        ElseIf 0 < BelowCount AndAlso BelowCount < 2 Then
                            gTable.Cell((r * 2) - 1, c * 3 - 2).BackColor = Color.Green
                        Else
                            gTable.Cell((r * 2) - 1, c * 3 - 2).BackColor = Color.White
                        End If

                        '触发差
                        If Triggerindex = Index Then
                            ' This code already runs on the UI thread, so setToolStripLabel2color2
                            ' sets the label text directly, and the Integer index becomes that
                            ' text.
                            setToolStripLabel2color2(Index, Color.Black, RichTextBox1, Label18)
                            If TriggerCounter = 4 Then
                                Dim Trigger_Differences = $"{ch1Value},{ch2Value},{ch3Value}"
                                setToolStripLabel2color2(Trigger_Differences, Color.Black, RichTextBox1, Label17)


                                Dim key = $"key{Index}_CH1_Trigger_Difference"
                                ' The ContainsKey check lets later frames overwrite a value,
                                ' because Dictionary.Add throws on a duplicate key.
                                If Sqldic.ContainsKey(key) Then
                                    Sqldic(key) = CStr(ch1Value)
                                Else
                                    Sqldic.Add(key, CStr(ch1Value))
                                End If

                                key = $"key{Index}_CH2_Trigger_Difference"
                                If Sqldic.ContainsKey(key) Then
                                    Sqldic(key) = CStr(ch2Value)
                                Else
                                    Sqldic.Add(key, CStr(ch2Value))
                                End If

                                key = $"key{Index}_CH3_Trigger_Difference"
                                If Sqldic.ContainsKey(key) Then
                                    Sqldic(key) = CStr(ch3Value)
                                Else
                                    Sqldic.Add(key, CStr(ch3Value))
                                End If


                            Else

                            End If
                            ' Stops at 11, so the value 4 that triggers the store is passed only
                            ' once per press.
                            If TriggerCounter <= 10 Then
                                TriggerCounter += 1
                            End If
                        Else
                            setToolStripLabel2color2("", Color.Black, RichTextBox1, Label18)
                            setToolStripLabel2color2("", Color.Black, RichTextBox1, Label17)
                            Triggerindex = Index
                            TriggerCounter = 0
                        End If

                    Else
                        ' A key that is not pressed goes back to a white background with black
                        ' text in all its cells.
                        gTable.Cell((r * 2) - 1, c * 3 - 2).BackColor = Color.White
                        gTable.Cell((r * 2) - 1, c * 3 - 2).ForeColor = Color.Black
                        gTable.Cell((r * 2), c * 3 - 2).BackColor = Color.White
                        gTable.Cell((r * 2), c * 3 - 2).ForeColor = Color.Black
                        gTable.Cell((r * 2), (c * 3) - 1).BackColor = Color.White
                        gTable.Cell((r * 2), (c * 3) - 1).ForeColor = Color.Black
                        gTable.Cell((r * 2), c * 3).BackColor = Color.White
                        gTable.Cell((r * 2), c * 3).ForeColor = Color.Black
                    End If
                    ' On the seventh frame decoded since the last save (ReleaseCounter 6), every
                    ' key's current values are stored as its release difference, pressed or not.
                    If ReleaseCounter = 6 Then
                        Dim key = $"key{Index}_CH1_Release_Difference"
                        If Sqldic.ContainsKey(key) Then
                            Sqldic(key) = CStr(ch1Value)
                        Else
                            Sqldic.Add(key, CStr(ch1Value))
                        End If

                        key = $"key{Index}_CH2_Release_Difference"
                        If Sqldic.ContainsKey(key) Then
                            Sqldic(key) = CStr(ch2Value)
                        Else
                            Sqldic.Add(key, CStr(ch2Value))
                        End If

                        key = $"key{Index}_CH3_Release_Difference"
                        If Sqldic.ContainsKey(key) Then
                            Sqldic(key) = CStr(ch3Value)
                        Else
                            Sqldic.Add(key, CStr(ch3Value))
                        End If
                    End If
                Next

            Next
            ' The latest frame's hex text is kept as ClosingRemarks, so the saved record holds the
            ' last frame before the silence.
            Dim Sqlkey = "ClosingRemarks"
            If Sqldic.ContainsKey(Sqlkey) Then
                Sqldic(Sqlkey) = ByteToString(recvData)
            Else
                Sqldic.Add(Sqlkey, ByteToString(recvData))
            End If
            ' ReleaseCounter stops at 101, so the release capture happens once per test however
            ' many frames arrive.
            If ReleaseCounter > 100 Then
                Exit Sub
            End If
            ReleaseCounter += 1
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        RichTextBox1.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds pardic from the six pairs of range boxes, key 1 to key 6, with the text converted
    ''' to Integer; only these six keys get ranges.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        pardic.Clear()
        pardic.Add(1, (TextBox4.Text, TextBox5.Text))
        pardic.Add(2, (TextBox6.Text, TextBox7.Text))
        pardic.Add(3, (TextBox8.Text, TextBox9.Text))
        pardic.Add(4, (TextBox10.Text, TextBox11.Text))
        pardic.Add(5, (TextBox12.Text, TextBox13.Text))
        pardic.Add(6, (TextBox14.Text, TextBox15.Text))
    End Sub

    ''' <summary>
    ''' Makes sure the local SQLite folder and table exist, and returns False after a message box on
    ''' failure. The table has one text column per key and channel for release and trigger values,
    ''' keys 1 to 6, plus the device fields and ClosingRemarks. These columns carry the same names
    ''' as the Sqldic keys. CREATE TABLE IF NOT EXISTS leaves an existing table and its rows
    ''' unchanged.
    ''' </summary>
    Public Function ClearDeviceform() As Boolean
        ' DbConnectionStringBuilder turns the path into a "Data Source=..." connection string.
        Dim sb As DbConnectionStringBuilder = New DbConnectionStringBuilder
        sb.Add("Data Source", Sqlitedbpath)
        Dim connString = sb.ToString
        ' Creates the folder first, because the database file is placed inside it.
        If Directory.Exists(FileCPatrh & "\SQlitedb\") = False Then

            Directory.CreateDirectory(FileCPatrh & "\SQlitedb\")
        End If


        Dim sql = $"CREATE TABLE  IF NOT EXISTS  `{SqliteTableName}` (
  `ID` INTEGER PRIMARY KEY AUTOINCREMENT,
  `CreateTime` TEXT NOT NULL,
  `key1_CH1_Release_Difference` TEXT DEFAULT NULL,
  `key1_CH2_Release_Difference` TEXT DEFAULT NULL,
  `key1_CH3_Release_Difference` TEXT DEFAULT NULL,
  `key2_CH1_Release_Difference` TEXT DEFAULT NULL,
  `key2_CH2_Release_Difference` TEXT DEFAULT NULL,
  `key2_CH3_Release_Difference` TEXT DEFAULT NULL,
  `key3_CH1_Release_Difference` TEXT DEFAULT NULL,
  `key3_CH2_Release_Difference` TEXT DEFAULT NULL,
  `key3_CH3_Release_Difference` TEXT DEFAULT NULL,
  `key4_CH1_Release_Difference` TEXT DEFAULT NULL,
  `key4_CH2_Release_Difference` TEXT DEFAULT NULL,
  `key4_CH3_Release_Difference` TEXT DEFAULT NULL,
  `key5_CH1_Release_Difference` TEXT DEFAULT NULL,
  `key5_CH2_Release_Difference` TEXT DEFAULT NULL,
  `key5_CH3_Release_Difference` TEXT DEFAULT NULL,
  `key6_CH1_Release_Difference` TEXT DEFAULT NULL,
  `key6_CH2_Release_Difference` TEXT DEFAULT NULL,
  `key6_CH3_Release_Difference` TEXT DEFAULT NULL,
 `key1_CH1_Trigger_Difference` TEXT DEFAULT NULL,
  `key1_CH2_Trigger_Difference` TEXT DEFAULT NULL,
  `key1_CH3_Trigger_Difference` TEXT DEFAULT NULL,
 `key2_CH1_Trigger_Difference` TEXT DEFAULT NULL,
  `key2_CH2_Trigger_Difference` TEXT DEFAULT NULL,
  `key2_CH3_Trigger_Difference` TEXT DEFAULT NULL,
 `key3_CH1_Trigger_Difference` TEXT DEFAULT NULL,
  `key3_CH2_Trigger_Difference` TEXT DEFAULT NULL,
  `key3_CH3_Trigger_Difference` TEXT DEFAULT NULL,
 `key4_CH1_Trigger_Difference` TEXT DEFAULT NULL,
  `key4_CH2_Trigger_Difference` TEXT DEFAULT NULL,
  `key4_CH3_Trigger_Difference` TEXT DEFAULT NULL,
 `key5_CH1_Trigger_Difference` TEXT DEFAULT NULL,
  `key5_CH2_Trigger_Difference` TEXT DEFAULT NULL,
  `key5_CH3_Trigger_Difference` TEXT DEFAULT NULL,
 `key6_CH1_Trigger_Difference` TEXT DEFAULT NULL,
  `key6_CH2_Trigger_Difference` TEXT DEFAULT NULL,
  `key6_CH3_Trigger_Difference` TEXT DEFAULT NULL,  
`DevName` TEXT DEFAULT NULL,
`DevAppVersions` TEXT DEFAULT NULL,
`DevBootVersions` TEXT DEFAULT NULL,
`DevType` TEXT DEFAULT NULL,
  `GUID` TEXT DEFAULT NULL,
  `ClosingRemarks` TEXT DEFAULT NULL
);"

        Try
            Using ds As DbExecutor = New DbExecutor(DbExecutor.DbTypeEnum.Sqlite, connString)
                ds.Open()
                Dim result As DataTable = ds.ExecuteDataTable(sql, True)

                ds.Close()

                ' A Nothing result from ExecuteDataTable is treated as failure.
                If IsNothing(result) Then
                    MsgBox($"数据表创建失败！！！{vbNewLine}")
                    Return False
                Else
                    Return True
                End If
            End Using


        Catch ex As Exception
            MsgBox($"数据表创建失败！！！{vbNewLine}原因:{vbNewLine}{ex.Message}")

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows a status text and colour in ToolStripLabel2; when called off the UI thread it runs
    ''' again there through Invoke on gRicText.
    ''' </summary>
    Public Sub setToolStripLabel2color(strtext As String, bcolor As Color, gRicText As RichTextBox)
        If gRicText.InvokeRequired Then
            Dim f As New DelegatesetToolStripLabel2color(AddressOf setToolStripLabel2color)
            gRicText.Invoke(f, New Object() {strtext, bcolor, gRicText})
        Else
            ToolStripLabel2.Text = strtext
            ToolStripLabel2.BackColor = bcolor
        End If
    End Sub

    ''' <summary>
    ''' Sets the given label's text; both decoders call it after their own Invoke, so they reach the
    ''' Else branch.
    ''' </summary>
    Public Sub setToolStripLabel2color2(strtext As String, bcolor As Color, gRicText As RichTextBox, lab As Label)
        If gRicText.InvokeRequired Then
            Dim f As New DelegatesetToolStripLabel2color(AddressOf setToolStripLabel2color)
            gRicText.Invoke(f, New Object() {strtext, bcolor, gRicText, lab})
        Else

                lab.Text = strtext


        End If
    End Sub
    ''' <summary>
    ''' Inserts one record into the SQLite table through the DbExecutor command helper, using the
    ''' dictionary's keys as column names. A zero row count or an exception shows a red status and
    ''' returns False; success shows green and returns True.
    ''' </summary>
    Public Function InsertDeviceform(dic As Dictionary(Of String, String)) As Boolean
        Dim sb As DbConnectionStringBuilder = New DbConnectionStringBuilder
        sb.Add("Data Source", Sqlitedbpath)
        Dim connString = sb.ToString
        Using ds As DbExecutor = New DbExecutor(DbExecutor.DbTypeEnum.Sqlite, connString)

            Try
                ds.Open()

                Dim result = ds.ExecuteNonQuery(ds.CmdHelper.Insert(SqliteTableName, dic))
                If result = 0 Then
                    setToolStripLabel2color($"Sqlite入库失败！！！{vbNewLine}", Color.Red, RichTextBox1)
                    Return False
                Else
                    ds.Close()
                End If

            Catch ex As Exception

                setToolStripLabel2color($"Sqlite入库失败！！！{vbNewLine}原因:{vbNewLine}{ex.Message}", Color.Red, RichTextBox1)
                Return False
            End Try
        End Using
        setToolStripLabel2color($"Sqlite入库成功！！！{vbNewLine}", Color.Green, RichTextBox1)
        Return True


    End Function

    ''' <summary>
    ''' Sets both the saved preference and the current mode, so a change takes effect on the next
    ''' poll.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        IsIsAgreement = CheckBox2.Checked
        IsAgreement = IsIsAgreement
    End Sub

    ''' <summary>
    ''' Same insert as InsertDeviceform, but into the MySQL table through DbConnString, with the
    ''' result shown in the same status label.
    ''' </summary>
    Private Function WriteTomysql(dic As Dictionary(Of String, String)) As Boolean
        Using ds As DbExecutor = New DbExecutor(DbExecutor.DbTypeEnum.Mysql, DbConnString)

            Try
                ds.Open()
                Dim result = ds.ExecuteNonQuery(ds.CmdHelper.Insert("Pelretia_tempkeypresstest", dic))
                If result = 0 Then
                    setToolStripLabel2color($"Mysql入库失败！！！", Color.Red, RichTextBox1)
                    Return False
                Else
                    ds.Close()
                End If
            Catch ex As Exception
                setToolStripLabel2color($"Mysql入库失败！！！原因:{ex.Message}", Color.Red, RichTextBox1)
                Return False
            End Try
        End Using
        setToolStripLabel2color($"Mysql入库成功！！！{vbNewLine}", Color.Green, RichTextBox1)
        Return True
    End Function
End Class
