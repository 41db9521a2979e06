' Stand-in for the serial driver's DataReceived events, which Mono's SerialPort never raises.
' Main runs a program's exe in a new AppDomain whose base folder and configuration file are the
' program's, and starts DataReceivedPump there; the pump raises DataReceived, through Mono's
' internal SerialPort.OnDataReceived, for each open SerialPort field of an open form while bytes
' wait to be read. Usage: mono Launcher.exe Program.exe [arguments]
Public Module Launcher
    Function Main(args As String()) As Integer
        Dim exe = Path.GetFullPath(args(0))
        Dim setup As New AppDomainSetup With {
            .ApplicationBase = Path.GetDirectoryName(exe),
            .ConfigurationFile = exe & ".config"}
        Dim domain = AppDomain.CreateDomain(Path.GetFileNameWithoutExtension(exe), Nothing, setup)
        Dim pump = CType(domain.CreateInstanceFromAndUnwrap(GetType(DataReceivedPump).Assembly.Location, GetType(DataReceivedPump).FullName), DataReceivedPump)
        pump.Start()
        Return domain.ExecuteAssembly(exe, args.Skip(1).ToArray())
    End Function
End Module

''' <summary>
''' Raises DataReceived, on its own background thread and one event at a time, for every open
''' SerialPort field of an open form of this AppDomain when new bytes wait to be read.
''' </summary>
Public Class DataReceivedPump
    Inherits MarshalByRefObject

    Private ReadOnly mRaise As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing)
    Private ReadOnly mArgs As Object = GetType(SerialDataReceivedEventArgs).GetConstructor(BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(SerialData)}, Nothing).Invoke({SerialData.Chars})
    ' Bytes waiting after the last event of each port; an event is raised only when that changes.
    Private ReadOnly mWaiting As New Dictionary(Of SerialPort, Integer)

    Public Sub Start()
        Dim t As New Thread(AddressOf Run) With {.IsBackground = True, .Name = "DataReceivedPump"}
        t.Start()
    End Sub

    Private Sub Run()
        Do
            Thread.Sleep(10)
            Try
                For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    For Each field In form.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                        If GetType(SerialPort).IsAssignableFrom(field.FieldType) Then Poll(TryCast(field.GetValue(form), SerialPort))
                    Next
                Next
            Catch ex As InvalidOperationException
                ' The form list changed while it was read; the next round reads it again.
            End Try
        Loop
    End Sub

    Private Sub Poll(port As SerialPort)
        If port Is Nothing Then Return
        Try
            Dim waiting = If(port.IsOpen, port.BytesToRead, 0)
            Dim before As Integer
            mWaiting.TryGetValue(port, before)
            If waiting > 0 AndAlso waiting <> before Then
                mRaise.Invoke(port, {mArgs})
                waiting = If(port.IsOpen, port.BytesToRead, 0)
            End If
            mWaiting(port) = waiting
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is ObjectDisposedException
            ' The port closed under the pump.
            mWaiting(port) = 0
        End Try
    End Sub
End Class
