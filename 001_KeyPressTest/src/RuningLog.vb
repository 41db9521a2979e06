Public Class RuningLog

    Public Delegate Function Deleg_OutputLogsToTheControl(ByVal c As Control, ByVal config As RuningLogConfig, ByVal Controltype As Integer) As Boolean
    ''' <summary>
    ''' 向RichTextBox或者TextBox中，输出带有时间戳的log
    ''' </summary>
    ''' <param name="Controltype">controltype=1是RichTextBox</param>
    Public Shared Function OutputLogsToTheControl(ByVal c As Control, ByVal config As RuningLogConfig, ByVal Controltype As Integer) As Boolean

        Try
            ' Calls from other threads re-enter this method on the UI thread and wait for it to
            ' finish.
            If c.InvokeRequired Then
                Dim d As Deleg_OutputLogsToTheControl = New Deleg_OutputLogsToTheControl(AddressOf OutputLogsToTheControl)
                Return c.Invoke(d, New Object() {c, config, Controltype})
            Else
                If Controltype = 1 Then

                    With CType(c, RichTextBox)
                        ' The start is taken before appending, so the selection covers exactly the
                        ' new line, including its CRLF.
                        Dim tmpStart As Integer = .TextLength

                        Dim tmpStr As String = AddTimeStamps(config.logstr)

                        '移动光标到末尾 
                        .SelectionStart = tmpStart
                        'AppendText会自动把光标移动到末尾 
                        .AppendText(tmpStr)
                        '选择刚刚加入的文本 
                        .Select(tmpStart, tmpStr.Length)

                        ' Only the new line is recolored, so earlier lines keep their own color
                        ' and font.
                        .SelectionColor = config.logstrColor
                        ' A text-only config has no font; the line then keeps the box's font.
                        If config.logstrFont IsNot Nothing Then .SelectionFont = config.logstrFont
                        .DeselectAll()
                    End With

                Else

                    ' A plain control is overwritten, not appended to, and its whole color and
                    ' font change.
                    c.Text = AddTimeStamps(config.logstr)
                    c.ForeColor = config.logstrColor
                    c.Font = config.logstrFont


                End If


            End If
            Return True
        Catch ex As Exception

        End Try
        ' Returns False when an exception, such as a failed cast when Controltype is 1 but c is no
        ' RichTextBox, is swallowed.
        Return False
    End Function

    ''' <summary>
    ''' 在前面加入时间戳
    ''' </summary>
    Public Shared Function AddTimeStamps(ByVal str As String) As String

        ' Local time, 24-hour clock; the trailing CRLF puts each entry on its own line.
        Return Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & str & vbCrLf

    End Function

End Class

Public Class RuningLogConfig
    ' One shared 8pt font for configs given text and colour, so no font is made per log line.
    Private Shared ReadOnly DefaultLogFont As New Font("宋体", 8)

    Public logstr As String
    Public logstrColor As Color
    Public logstrFont As Font
    Public logstrFontBackColor As Color

    ''' <summary>
    ''' Arguments are text, color, font. With text only, the color is Black and the font stays
    ''' Nothing. A missing font becomes 8pt. No arguments gives placeholder text at 12pt.
    ''' </summary>
    Sub New(ParamArray args() As Object)
        If args.Length > 0 Then
            logstr = args(0).ToString

            If args.Length > 1 Then
                logstrColor = args(1)
                If args.Length > 2 Then
                    logstrFont = args(2)
                Else
                    logstrFont = DefaultLogFont
                End If
            Else
                logstrColor = System.Drawing.Color.Black
            End If
        Else
            logstr = "输空文本"
            logstrColor = System.Drawing.Color.Black
            logstrFont = New Font("宋体", 12)
        End If
    End Sub
End Class
