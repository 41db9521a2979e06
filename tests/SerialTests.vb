''' <summary>
''' The serial jobs through socat's ptys, with the pty shim preloaded (LD_PRELOAD) and the launcher's
''' DataReceived pump running in this process.
''' </summary>
Public Class SerialTests
    ''' <summary>
    ''' Link that socat gives the second pty of a pair; the test opens it as the peer end, while the
    ''' form's port is the first pty.
    ''' </summary>
    Private Const PeerLink As String = "/tmp/keypresstest-peer"

    ''' <summary>
    ''' Every test instance calls EnsurePump, but only the first call in the process starts the
    ''' pump.
    ''' </summary>
    Public Sub New()
        EnsurePump()
    End Sub

    <Fact>
    Public Sub UnitIsIdentifiedShownAndRecordedThenDisconnected()
        ' The unit end of this pty runs Unit.exe under mono, so the form talks over /dev/ttyUSB0
        ' to a program that answers as the device.
        Dim unit = Socat("/dev/ttyUSB0", $"EXEC:'mono {Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Unit.exe")}'")
        Try
            Using host As New FormHost(Of Form1)
                host.Ui(Sub(f)
                            ' The dropdown is opened through its protected OnDropDown so the list
                            ' fills as it would for a user, and its entries must equal the
                            ' system's port names in the same order.
                            f.Button3.PerformClick()
                            Raise(f.Cbo_Port, "OnDropDown", EventArgs.Empty)
                            Assert.Equal(IO.Ports.SerialPort.GetPortNames(), f.Cbo_Port.Items.Cast(Of String))
                            f.Cbo_Port.SelectedItem = "/dev/ttyUSB0"
                            f.Btn_OpenPort.PerformClick()
                            Assert.True(f.SerialPort1.IsOpen)
                        End Sub)
                ' Opening the port starts the handshake, and these fields are filled from the
                ' unit's reply; the GUID is 16 upper-case hex bytes separated by single spaces.
                WaitFor(Function() host.Form.mDevName = "KEYPAD-UNIT", "the handshake")
                Assert.Matches("^([0-9A-F]{2} ){15}[0-9A-F]{2}$", host.Form.mDevGuid)
                Assert.Equal({"5", "7", "2"}, {host.Form.mDevType, host.Form.mDevappv, host.Form.mDevbootv})
                Dim id = host.Form.mDevGuid

                ' Label18 showing 2 is taken as key 2 being held. Row 2's channel cells are
                ' coloured by value: below 2 black, above 3 orange-red, otherwise green, so 1 is
                ' black, 3 green and 4 orange-red.
                WaitFor(Function() host.Ui(Function(f) f.Label18.Text) = "2", "key 2 held")
                host.Ui(Sub(f)
                            For ch As Integer = 4 To 6
                                Dim value = CInt(f.Grid1.Cell(2, ch).Text)
                                Dim expected = If(value < 2, Color.Black, If(value > 3, Color.OrangeRed, Color.Green))
                                Assert.Equal(expected, f.Grid1.Cell(2, ch).ForeColor)
                            Next
                            ' The 7-byte request frame is logged in hex as sent text.
                            Assert.Contains("TX: AF 01 07 4A 03 01 FA", f.RichTextBox1.Text)
                        End Sub)

                ' The record is looked up in SQLite by the unit's GUID, with 30 seconds allowed
                ' instead of the default 20.
                WaitFor(Function() RowsOf(Sqlite(host.Form), host.Form.SqliteTableName, id).Rows.Count = 1, "the record in SQLite", 30)
                host.Ui(Sub(f)
                            ' A second click on the same button closes the port and puts its
                            ' caption back to Connect.
                            f.Btn_OpenPort.PerformClick()
                            Assert.False(f.SerialPort1.IsOpen)
                            Assert.Equal("Connect", f.Btn_OpenPort.Text)
                        End Sub)
            End Using
        Finally
            StopProcess(unit)
        End Try
    End Sub

    <Fact>
    Public Sub ConnectingWithoutAPortShowsTheFailureAndStaysClosed()
        Using host As New FormHost(Of Form1)
            ' BeginInvoke queues the click without waiting, so this thread is free to poll while
            ' the failure message box stays up until the host's watcher closes it; no port has
            ' been selected.
            host.Form.BeginInvoke(New Action(AddressOf host.Form.Btn_OpenPort.PerformClick))
            ' Dialogs counting one closed box, the Connect caption and the enabled port and baud
            ' lists together show that the form stayed closed.
            WaitFor(Function() host.Dialogs = 1 AndAlso host.Ui(Function(f) f.Btn_OpenPort.Text) = "Connect", "the failure message")
            host.Ui(Sub(f)
                        Assert.False(f.SerialPort1.IsOpen)
                        Assert.True(f.Cbo_Port.Enabled AndAlso f.Cbo_Baud.Enabled)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub WithoutHandshakeTheDataRequestGoesOutAndAShortFrameIsOnlyLogged()
        Dim pair = Socat("/dev/ttyUSB1", $"PTY,link={PeerLink},raw,echo=0")
        Try
            ' CheckBox2 is cleared in prepare, before the form shows. The peer's 5-second
            ' ReadTimeout turns a missing request byte into an exception instead of a hang.
            Using host As New FormHost(Of Form1)(Sub(f) f.CheckBox2.Checked = False), peer As New IO.Ports.SerialPort(PeerLink) With {.ReadTimeout = 5000}
                peer.Open()
                Connect(host, "/dev/ttyUSB1")
                ' The request is read one byte at a time, exactly 7 bytes.
                Dim request(6) As Byte
                For i As Integer = 0 To 6
                    request(i) = CByte(peer.ReadByte())
                Next
                Assert.Equal("AF 01 07 4A 03 01 FA", Form1.ByteArrayToHexString(request))

                ' A full frame for 5 keys is 4 + 5*18 = 94 bytes, so cutting it to 40 must produce
                ' a log message naming 40 and 94 and must leave the grid cell empty.
                Dim shortFrame = DataFrame(5, 1, 1, 1, 1).Take(40).ToArray()
                peer.Write(shortFrame, 0, shortFrame.Length)
                WaitFor(Function() host.Ui(Function(f) f.RichTextBox1.Text).Contains("接收数据长度异常，接收长度40,实际长度94"), "the length message")
                Assert.Equal("", host.Ui(Function(f) f.Grid1.Cell(2, 1).Text))
            End Using
        Finally
            StopProcess(pair)
        End Try
    End Sub

    <Fact>
    Public Sub RecordGoesToSqliteAndMysqlOnlyWhenChecked()
        Dim pair = Socat("/dev/ttyUSB1", $"PTY,link={PeerLink},raw,echo=0")
        Try
            Using host As New FormHost(Of Form1)
                Connect(host, "/dev/ttyUSB1")
                ' Each call fills the form's record fields and Sqldic, clears the status label and
                ' resets Counter. It then waits until the form has emptied Sqldic and returns the
                ' status text.
                Dim commit = Function(unitId As String, write As Boolean, mysql As String) As String
                                 host.Ui(Sub(f)
                                             f.CheckBox1.Checked = write
                                             f.DbConnString = mysql
                                             f.mDevGuid = unitId
                                             f.mDevName = "UNIT-T"
                                             f.Sqldic("key1_CH1_Trigger_Difference") = "7"
                                             f.Sqldic("ClosingRemarks") = "0D 0A"
                                             f.ToolStripLabel2.Text = ""
                                             f.Counter = 0
                                         End Sub)
                                 WaitFor(Function() host.Ui(Function(f) f.Sqldic.Count = 0), "the commit")
                                 Return host.Ui(Function(f) f.ToolStripLabel2.Text)
                             End Function
                ' The form's own connection string serves as the reachable MySQL server.
                Dim server = host.Form.DbConnString

                Dim id = Guid.NewGuid().ToString()
                ' With writing checked and a reachable server, the row lands in both stores with
                ' matching column values.
                Assert.StartsWith("Mysql入库成功", commit(id, True, server))
                Dim inSqlite = RowsOf(Sqlite(host.Form), host.Form.SqliteTableName, id).Rows
                Dim inMysql = RowsOf(New MySqlConnector.MySqlConnection(server), "Pelretia_tempkeypresstest", id).Rows
                Assert.Equal(1, inSqlite.Count)
                Assert.Equal(1, inMysql.Count)
                For Each column In {"DevName", "key1_CH1_Trigger_Difference", "ClosingRemarks", "DevAppVersions"}
                    Assert.Equal(inSqlite(0)(column), inMysql(0)(column))
                Next
                Assert.Equal("UNIT-T", inMysql(0)("DevName"))

                id = Guid.NewGuid().ToString()
                ' Nothing listens on port 1, so the MySQL write fails with a reason, yet the
                ' SQLite row is still written.
                Assert.StartsWith("Mysql入库失败！！！原因:", commit(id, True, "Server=127.0.0.1;Port=1;Database=keypresstest;Uid=keypress_user;Pwd=x;"))
                Assert.Equal(1, RowsOf(Sqlite(host.Form), host.Form.SqliteTableName, id).Rows.Count)

                id = Guid.NewGuid().ToString()
                ' With writing unchecked there is no status text and no row in either store,
                ' though Sqldic is still emptied.
                Assert.Equal("", commit(id, False, server))
                Assert.Empty(RowsOf(Sqlite(host.Form), host.Form.SqliteTableName, id).Rows)
                Assert.Empty(RowsOf(New MySqlConnector.MySqlConnection(server), "Pelretia_tempkeypresstest", id).Rows)
            End Using
        Finally
            StopProcess(pair)
        End Try
    End Sub
End Class
