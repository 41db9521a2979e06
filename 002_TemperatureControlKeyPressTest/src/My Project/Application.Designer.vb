Namespace My
    ''' <summary>
    ''' The start: Form1 is the main form, and closing it ends the program.
    ''' </summary>
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TemperatureControlKeyPressTest.Form1
        End Sub
    End Class
End Namespace
