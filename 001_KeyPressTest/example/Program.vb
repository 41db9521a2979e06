''' <summary>
''' Example of the KeyPressTest library: logs coloured lines into a RichTextBox, one of them from a
''' worker thread, replaces a Label's text through RuningLog, then prints what both controls hold.
''' </summary>
Module Program
    Sub Main()
        Dim form As New Form With {.Text = "RuningLog example"}
        Dim log As New RichTextBox With {.Dock = DockStyle.Fill}
        Dim status As New Label With {.Dock = DockStyle.Top}
        form.Controls.AddRange({log, status})
        AddHandler form.Shown,
            Sub()
                RuningLog.OutputLogsToTheControl(log, New RuningLogConfig("TX: AF 01 07 4A 03 01 FA", Color.Green, New Font(FontFamily.GenericMonospace, 9)), 1)
                RuningLog.OutputLogsToTheControl(log, New RuningLogConfig("RX: 0D 0A 00 01", Color.Blue), 1)
                Dim worker As New Thread(
                    Sub()
                        RuningLog.OutputLogsToTheControl(log, New RuningLogConfig("from a worker thread", Color.Red), 1)
                        RuningLog.OutputLogsToTheControl(status, New RuningLogConfig("done", Color.DarkGreen), 0)
                        form.BeginInvoke(New Action(AddressOf form.Close))
                    End Sub)
                worker.Start()
            End Sub
        AddHandler form.FormClosing,
            Sub()
                Console.Write(log.Text)
                Console.WriteLine($"Label: {status.Text.Trim()} ({status.ForeColor.Name})")
            End Sub
        Application.Run(form)
    End Sub
End Module
