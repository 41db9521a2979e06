' Exercises RuningLog and RuningLogConfig under the aliases Log and LogConfig. The first test logs
' into a RichTextBox and a Label once through host.Ui and once from a plain worker thread, then
' reads both controls back through host.Ui. The second test checks what each RuningLogConfig
' constructor leaves in its fields, and the line that AddTimeStamps builds.
Imports Log = KeyPressTest.RuningLog
Imports LogConfig = KeyPressTest.RuningLogConfig

Public Class RuningLogTests
    <Fact>
    Public Sub LinesAppendInTheirColourReplaceOtherControlsAndComeFromAnyThread()
        Dim box As New RichTextBox
        Dim label As New Label With {.Text = "old"}
        Using host As New FormHost(Of Form)(Sub(f) f.Controls.AddRange({box, label}))
            host.Ui(Sub(f)
                        Log.OutputLogsToTheControl(box, New LogConfig("first", Color.Green, New Font(FontFamily.GenericMonospace, 9)), 1)
                        ' With mode 1 a Label gets no line and the call returns False; the label's
                        ' later text comes only from the worker's mode 0 call.
                        Assert.False(Log.OutputLogsToTheControl(label, New LogConfig("ignored", Color.Red), 1))
                    End Sub)
            ' These calls skip host.Ui, so they show OutputLogsToTheControl working from a thread
            ' other than the form's; Join lets both finish before the checks.
            Dim worker As New Thread(Sub()
                                         Log.OutputLogsToTheControl(box, New LogConfig("second", Color.Blue, New Font(FontFamily.GenericMonospace, 9)), 1)
                                         Log.OutputLogsToTheControl(label, New LogConfig("status", Color.Red, New Font(FontFamily.GenericSansSerif, 11)), 0)
                                     End Sub)
            worker.Start()
            worker.Join()
            host.Ui(Sub(f)
                        ' Each logged line ends in a line break, so splitting on LF and dropping
                        ' empty entries leaves one entry per call; TrimEnd removes any CR left
                        ' before it.
                        Dim lines = box.Text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        Assert.Equal(2, lines.Length)
                        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d first$", lines(0).TrimEnd())
                        Assert.EndsWith(" second", lines(1).TrimEnd())
                        ' Selecting each logged word and reading SelectionColor shows that every
                        ' line keeps its own colour, not the last one used.
                        box.Select(box.Text.IndexOf("first"), 5)
                        Assert.Equal(Color.Green, box.SelectionColor)
                        box.Select(box.Text.IndexOf("second"), 6)
                        Assert.Equal(Color.Blue, box.SelectionColor)
                        Assert.EndsWith(" status", label.Text.TrimEnd())
                        Assert.Equal(Color.Red, label.ForeColor)
                        Assert.Equal(11, label.Font.Size)
                    End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub ConfigDefaultsAndTimeStamp()
        Dim empty As New LogConfig()
        ' The font size is compared as text so that all three values fit in one array.
        Assert.Equal({"输空文本", "Black", "12"}, {empty.logstr, empty.logstrColor.Name, CStr(empty.logstrFont.Size)})
        ' A number is taken as the text, so 42 gives "42"; with no colour or font given, the
        ' colour is Black and the font Nothing.
        Dim textOnly As New LogConfig(42)
        Assert.Equal(("42", Color.Black), (textOnly.logstr, textOnly.logstrColor))
        Assert.Null(textOnly.logstrFont)
        ' Text and colour alone give an 8-point font, unlike the 12 points of the empty
        ' constructor.
        Assert.Equal(8, New LogConfig("x", Color.Red).logstrFont.Size)
        ' The stamp is a four-digit year and two-digit month, day, hour, minute and second, then a
        ' space and the text, ending in CR LF.
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d x\r\n$", Log.AddTimeStamps("x"))
    End Sub
End Class
