''' <summary>
''' Drives Form1 through FormHost, doing each step on the form inside host.Ui and checking grid text
''' and colours, the limits in pardic, the readings in Sqldic and the parsed identity fields.
''' DataFrame's second argument is the pressed-key mask, and the values after it fill three channels
''' a key in key order, so 4 followed by six zeros and then 7, 8, 9 presses key 3. Limits saved when
''' one form closes come back at the next start while the text boxes keep the designer values, so
''' tests that depend on limits press Button3 first to load the box values.
''' </summary>
Public Class Form1Tests
    <Fact>
    Public Sub StartOpensForm1WithTitleBaudGridAndSqliteTable()
        Dim folder As String = Nothing
        Using host As New FormHost(Of Form1)(Sub(f)
                                                 ' The SQlitedb folder under FileCPatrh is deleted in
                                                 ' this delegate; after host.Ui the test expects the
                                                 ' folder to exist again and the SQLite table to hold
                                                 ' no rows for the value "none".
                                                 folder = f.FileCPatrh & "\SQlitedb\"
                                                 If Directory.Exists(folder) Then Directory.Delete(folder, True)
                                             End Sub)
            host.Ui(Sub(f)
                        Assert.Equal("TemperatureControlKeyPressTest 1.0.0", f.Text)
                        Assert.Equal("9600", f.Cbo_Baud.Text)
                        ' Default layout: column 0 plus three columns for each of three keys makes
                        ' 10 columns, and row 0 plus a label row and a value row for each of two
                        ' key rows makes 5, so KEY-6 sits at row 3, column 7 and pardic holds six
                        ' keys.
                        Assert.Equal(5, f.Grid1.Rows)
                        Assert.Equal(10, f.Grid1.Cols)
                        Assert.Equal("KEY-1", f.Grid1.Cell(1, 1).Text)
                        Assert.Equal("KEY-6", f.Grid1.Cell(3, 7).Text)
                        Assert.Equal(6, f.pardic.Count)
                    End Sub)
            Assert.True(Directory.Exists(folder))
            Assert.Empty(RowsOf(Sqlite(host.Form), host.Form.SqliteTableName, "none").Rows)
        End Using
    End Sub

    <Fact>
    Public Sub GridLayoutFollowsRowsAndColumnsAndTheBoxesTakeDigitsOnly()
        Using host As New FormHost(Of Form1)
            host.Ui(Sub(f)
                        ' With 2 in both boxes: 1 + 2 × 3 = 7 columns and 1 + 2 × 2 = 5 rows, so
                        ' KEY-3 starts the second key row at row 3, column 1, and its values go in
                        ' row 4.
                        f.Text_Row.Text = "2"
                        f.TextBox2.Text = "2"
                        f.Button1.PerformClick()
                        Assert.Equal(5, f.Grid1.Rows)
                        Assert.Equal(7, f.Grid1.Cols)
                        Assert.Equal({"KEY-2", "KEY-3", "KEY-4"}, {f.Grid1.Cell(1, 4).Text, f.Grid1.Cell(3, 1).Text, f.Grid1.Cell(3, 4).Text})
                        ' Key 3's values land under the KEY-3 label.
                        f.ParsingCommandResponse2(DataFrame(5, 4, 0, 0, 0, 0, 0, 0, 7, 8, 9), f.Grid1, f.RichTextBox1)
                        Assert.Equal({"7", "8", "9"}, {f.Grid1.Cell(4, 1).Text, f.Grid1.Cell(4, 2).Text, f.Grid1.Cell(4, 3).Text})
                        ' Each of the four boxes lets digits and backspace through and blocks
                        ' letters and the minus sign, which the handler marks as Handled.
                        For Each box In {f.TextBox1, f.TextBox2, f.Text_Row, f.TextBox3}
                            For Each key In {"7"c, ChrW(8), "a"c, "-"c}
                                Dim e As New KeyPressEventArgs(key)
                                Raise(box, "OnKeyPress", e)
                                Assert.Equal(key = "a"c OrElse key = "-"c, e.Handled)
                            Next
                        Next
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LimitsColourTheValuesAndTheKeyLabel()
        Using host As New FormHost(Of Form1)
            host.Ui(Sub(f)
                        ' TextBox4 and TextBox5 are key 1's lower and upper limits and TextBox15
                        ' is key 6's upper; Button3 copies the boxes into pardic as (lower, upper)
                        ' pairs, and key 6's lower limit stays 2.
                        f.TextBox4.Text = "10"
                        f.TextBox5.Text = "20"
                        f.TextBox15.Text = "9"
                        f.Button3.PerformClick()
                        Assert.Equal((10, 20), f.pardic(1))
                        Assert.Equal((2, 9), f.pardic(6))
                        ' Below, at the lower and the upper limit, above: one below and one in range make the label green.
                        Dim cases = {({9, 10, 21}, {Color.Black, Color.Green, Color.OrangeRed}, Color.Green),
                                     ({10, 20, 0}, {Color.Green, Color.Green, Color.Black}, Color.Green),
                                     ({21, 30, 15}, {Color.OrangeRed, Color.OrangeRed, Color.Green}, Color.OrangeRed),
                                     ({5, 5, 15}, {Color.Black, Color.Black, Color.Green}, Color.White)}
                        ' Key 1's readings land in row 2, columns 1 to 3, each text coloured
                        ' against 10 to 20; the listed third colour is the KEY-1 label's
                        ' background, and KEY-2's label at row 1, column 4 stays White in every
                        ' case.
                        For Each c In cases
                            f.ParsingCommandResponse2(DataFrame(5, 1, c.Item1), f.Grid1, f.RichTextBox1)
                            For ch As Integer = 0 To 2
                                Assert.Equal(CStr(c.Item1(ch)), f.Grid1.Cell(2, 1 + ch).Text)
                                Assert.Equal(c.Item2(ch), f.Grid1.Cell(2, 1 + ch).ForeColor)
                            Next
                            Assert.Equal(c.Item3, f.Grid1.Cell(1, 1).BackColor)
                            Assert.Equal(Color.White, f.Grid1.Cell(1, 4).BackColor)
                        Next
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub HeldKeyIsShownAndItsTriggerAndReleaseReadingsCollected()
        Using host As New FormHost(Of Form1)
            host.Ui(Sub(f)
                        f.Button3.PerformClick()
                        ' Mask 2 presses key 2, whose channels read 1, 2 and 4; after seven passes
                        ' Label18 names the key, Label17 lists its readings, Sqldic holds them as
                        ' key 2's trigger and release differences, and key 1's stay "0".
                        Dim frame = DataFrame(5, 2, 0, 0, 0, 1, 2, 4)
                        For i As Integer = 1 To 7
                            f.ParsingCommandResponse2(frame, f.Grid1, f.RichTextBox1)
                        Next
                        Assert.Equal("2", f.Label18.Text)
                        Assert.Equal("1,2,4", f.Label17.Text)
                        Assert.Equal("1", f.Sqldic("key2_CH1_Trigger_Difference"))
                        Assert.Equal("4", f.Sqldic("key2_CH3_Trigger_Difference"))
                        Assert.Equal("2", f.Sqldic("key2_CH2_Release_Difference"))
                        Assert.Equal("0", f.Sqldic("key1_CH1_Release_Difference"))
                        Assert.Equal(Form1.ByteToString(frame), f.Sqldic("ClosingRemarks"))
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub IdentityFrameFillsTheDeviceOnlyWhenItChecksOut()
        Using host As New FormHost(Of Form1)
            host.Ui(Sub(f)
                        ' The last byte makes all bytes add up to FF.
                        Dim seal = Function(b As Byte()) As Byte()
                                       ' Zeroing the last byte first keeps an old checksum out of
                                       ' the new sum. Traced on frame: the other bytes add up to
                                       ' 662 (296 hex), (FF - 662) And FF is 105 (69 hex), and 662
                                       ' + 105 = 767 is 2FF hex, whose low byte is FF.
                                       b(b.Length - 1) = 0
                                       b(b.Length - 1) = CByte((&HFF - b.Sum(Function(x) CInt(x))) And &HFF)
                                       Return b
                                   End Function
                        Dim frame = seal({1, &HA, 5, 1, 0, 0, 0, &HC0, 0, 2, 7, 2, &HAB, &HCD, 1, &H41, 0})
                        Dim broken = frame.ToArray()
                        ' Flipping the checksum's low bit spoils the FF total, so the frame is
                        ' rejected.
                        broken(16) = broken(16) Xor CByte(1)
                        Assert.False(f.ParseReceiveData(broken))
                        Dim otherAddress = frame.ToArray()
                        otherAddress(1) = 2
                        ' A different address byte is rejected even though the resealed checksum
                        ' matches.
                        Assert.False(f.ParseReceiveData(seal(otherAddress)))
                        Dim notIdentity = frame.ToArray()
                        notIdentity(7) = &HC1
                        ' A frame whose byte 7 is not C0 is accepted but fills no identity field.
                        Assert.True(f.ParseReceiveData(seal(notIdentity)))
                        Assert.Equal("", f.mDevGuid)
                        Assert.True(f.ParseReceiveData(frame))
                        ' Byte 11 is the UUID length 2, giving AB CD; byte 14 is the name length
                        ' 1, giving 41 hex, which is A; byte 2 is the type, byte 10 the app
                        ' version and byte 9 the boot version.
                        Assert.Equal({"AB CD", "A", "5", "7", "2"}, {f.mDevGuid, f.mDevName, f.mDevType, f.mDevappv, f.mDevbootv})
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub LogLinesReachRichTextBox1AndClearEmptiesIt()
        Using host As New FormHost(Of Form1)
            ' The line is written from a worker thread, and only the end of RichTextBox1's text is
            ' compared once the worker has been joined.
            Dim worker As New Thread(Sub() RuningLog.OutputLogsToTheControl(host.Form.RichTextBox1, New RuningLogConfig("RX: 0D 0A", Color.Blue), 1))
            worker.Start()
            worker.Join()
            Assert.EndsWith(" RX: 0D 0A", host.Ui(Function(f) f.RichTextBox1.Text).TrimEnd())
            host.Ui(Sub(f) f.ToolStripButton1.PerformClick())
            Assert.Equal("", host.Ui(Function(f) f.RichTextBox1.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingSavesTheLimitsAndTheNextStartRestoresThem()
        Using host As New FormHost(Of Form1)
            host.Ui(Sub(f)
                        f.TextBox4.Text = "5"
                        f.TextBox5.Text = "9"
                        f.Button3.PerformClick()
                    End Sub)
        End Using
        Using host As New FormHost(Of Form1)
            host.Ui(Sub(f)
                        ' The second form gets key 1's limits back from the first one's closing
                        ' while TextBox4 still shows the designer's 2, so restoring fills pardic
                        ' and not the boxes.
                        Assert.Equal((5, 9), f.pardic(1))
                        Assert.Equal("2", f.TextBox4.Text)
                        ' Saves the designer's limits again for the other tests.
                        f.Button3.PerformClick()
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub FourRowLayoutShowsChannelsAndTheHelpersConvert()
        Using host As New FormHost(Of Form1)
            host.Ui(Sub(f)
                        f.Button3.PerformClick()
                        ' Each key gets a label row plus one row a channel, and two columns: 1 + 2
                        ' × 4 = 9 rows and 1 + 3 × 2 = 7 columns, so KEY-5 is the second key of
                        ' the second key row, at row 5, column 3.
                        f.inintGrid1(2, 3)
                        Assert.Equal(9, f.Grid1.Rows)
                        Assert.Equal(7, f.Grid1.Cols)
                        Assert.Equal({"KEY-1", "CH_1", "CH_3", "KEY-5"}, {f.Grid1.Cell(1, 1).Text, f.Grid1.Cell(2, 1).Text, f.Grid1.Cell(4, 1).Text, f.Grid1.Cell(5, 3).Text})
                        ' ParsingCommandResponse writes key 1's readings down column 2, one row a
                        ' channel, and colours cell backgrounds.
                        f.ParsingCommandResponse(DataFrame(5, 1, 1, 2, 4), f.Grid1, f.RichTextBox1)
                        Assert.Equal({"1", "2", "4"}, {f.Grid1.Cell(2, 2).Text, f.Grid1.Cell(3, 2).Text, f.Grid1.Cell(4, 2).Text})
                        Assert.Equal({Color.OrangeRed, Color.Green, Color.OrangeRed}, {f.Grid1.Cell(2, 1).BackColor, f.Grid1.Cell(3, 2).BackColor, f.Grid1.Cell(4, 2).BackColor})
                        f.inintGrid1(2, 2)
                        Assert.Equal({"KEY-2", "KEY-3"}, {f.Grid1.Cell(1, 3).Text, f.Grid1.Cell(5, 1).Text})
                    End Sub)
        End Using
        ' SumAndMod turns 10 + EF = FF into 0 and an empty array into FF; hex parsing takes either
        ' case with spaces; ByteToString puts a space before each byte, ByteArrayToHexString only
        ' between bytes.
        Assert.Equal(0, Form1.SumAndMod({&H10, &HEF}))
        Assert.Equal(&HFF, Form1.SumAndMod({}))
        Assert.Equal({13, 10, 255}, Form1.HexStringToByteArray("0d 0A ff").Select(Function(b) CInt(b)))
        Assert.Equal(" 0D 0A", Form1.ByteToString({13, 10}))
        Assert.Equal("0D 0A", Form1.ByteArrayToHexString({13, 10}))
        Assert.Equal("", Form1.ByteArrayToHexString({}))
        Assert.Equal("0A", Form1.ByteToHex(10))
    End Sub
End Class
