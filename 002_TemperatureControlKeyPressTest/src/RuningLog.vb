' Writes timestamped log entries into a Windows Forms control, moving onto the control's UI thread
' when called from another thread. RuningLogConfig carries each entry's text, colour and font.
' OutputLogsToTheControl either appends a coloured entry to a RichTextBox or replaces another
' control's text and styling.
Imports System.Drawing

Public Class RuningLog
    Public Delegate Function Deleg_OutputLogsToTheControl(ByVal c As Control, ByVal config As RuningLogConfig, ByVal Controltype As Integer) As Boolean

    Public Shared Function OutputLogsToTheControl(ByVal c As Control, ByVal config As RuningLogConfig, ByVal Controltype As Integer) As Boolean
        Try
            If (c.InvokeRequired) Then
                Dim d As Deleg_OutputLogsToTheControl = New Deleg_OutputLogsToTheControl(AddressOf OutputLogsToTheControl)
                ' Re-enters this method on the control's thread; Invoke blocks until it finishes
                ' and passes its Boolean result back.
                Return c.Invoke(d, c, config, Controltype)
            Else
                ' Type 1 needs a RichTextBox; any exception ends the call silently and returns False.
                If Controltype = 1 Then
                    Dim tb As RichTextBox = c
                    ' The old length is the start of the new entry, so Select colours only that
                    ' entry: 40 existing characters plus a 30-character entry selects 40 through
                    ' 69.
                    Dim TempTextLength As Integer = tb.TextLength
                    Dim tempStr As String = AddTimeStamps(config.logstr)
                    tb.SelectionStart = TempTextLength
                    tb.AppendText(tempStr)
                    tb.Select(TempTextLength, tempStr.Length)
                    tb.SelectionColor = config.logstrColor
                    ' A text-only config has no font; the entry then keeps the box's font.
                    If config.logstrFont IsNot Nothing Then tb.SelectionFont = config.logstrFont
                    tb.DeselectAll()
                Else
                    ' Other controls show only the latest entry, since the text is replaced rather
                    ' than appended.
                    c.Text = AddTimeStamps(config.logstr)
                    c.ForeColor = config.logstrColor
                    c.Font = config.logstrFont
                End If
            End If
            Return True
        Catch ex As Exception

        End Try
    End Function

    Public Shared Function AddTimeStamps(ByVal str As String) As String
        Return Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & str & vbNewLine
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
    ''' Arguments are positional (text, Color, Font); text alone gives black with no font, and no
    ''' arguments gives placeholder text in a 12pt font.
    ''' </summary>
    Public Sub New(ByVal ParamArray args() As Object)
        If (args.Length > 0) Then
            logstr = args(0).ToString()
            If (args.Length > 1) Then
                logstrColor = args(1)
                If args.Length > 2 Then
                    logstrFont = args(2)
                Else
                    logstrFont = DefaultLogFont
                End If
            Else
                logstrColor = Color.Black
            End If
        Else
            logstr = "输空文本"
            logstrColor = Color.Black
            logstrFont = New Font("宋体", 12)
        End If
    End Sub
End Class
