<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a form on its own UI thread with a message loop, as the program does, and closes every
''' message box that shows meanwhile, counting them.
''' </summary>
Public Class FormHost(Of T As {Form, New})
    Implements IDisposable

    ''' <summary>
    ''' Assigned on the UI thread; the constructor waits for Shown, so it is set once construction
    ''' returns.
    ''' </summary>
    Public Form As T
    ''' <summary>
    ''' Incremented by the watcher thread through Interlocked and polled by tests.
    ''' </summary>
    Public Dialogs As Integer
    Private ReadOnly mThread As Thread
    ''' <summary>
    ''' Set by Dispose to end the watcher loop.
    ''' </summary>
    Private mDone As Boolean

    Public Sub New(Optional prepare As Action(Of T) = Nothing)
        Dim shown As New ManualResetEventSlim
        ' The form is created, prepared and run on one thread, so prepare runs before the form
        ' shows and every control belongs to that thread.
        mThread = New Thread(Sub()
                                 Form = New T()
                                 prepare?.Invoke(Form)
                                 AddHandler Form.Shown, Sub() shown.Set()
                                 Application.Run(Form)
                             End Sub)
        ' WinForms needs STA; a background thread cannot keep the test process alive if the form
        ' hangs.
        mThread.SetApartmentState(ApartmentState.STA)
        mThread.IsBackground = True
        mThread.Start()
        Dim watcher As New Thread(AddressOf CloseDialogs) With {.IsBackground = True}
        watcher.Start()
        ' Waiting for Shown ensures the form's handle exists, which Invoke in Ui requires.
        Assert.True(shown.Wait(TimeSpan.FromSeconds(30)), "the form did not show")
    End Sub

    Private Sub CloseDialogs()
        ' Every 50 ms, each visible modal form other than the hosted one is counted, then closed
        ' on its own thread.
        Do Until mDone
            Thread.Sleep(50)
            Try
                ' ToArray takes a snapshot. An InvalidOperationException from a form closing
                ' mid-pass is swallowed, and the next pass tries again.
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    If f.Modal AndAlso f IsNot Form AndAlso f.Visible Then
                        Interlocked.Increment(Dialogs)
                        f.Invoke(New Action(AddressOf f.Close))
                    End If
                Next
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Sub

    Public Function Ui(Of TResult)(read As Func(Of T, TResult)) As TResult
        ' Invoke runs read on the UI thread and blocks until it returns; the Object result is cast
        ' back to TResult.
        Return CType(Form.Invoke(read, Form), TResult)
    End Function

    Public Sub Ui(act As Action(Of T))
        Form.Invoke(act, Form)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the main form ends Application.Run. The join is bounded to 10 seconds, and only
        ' after it is the watcher stopped.
        Ui(Sub(f) f.Close())
        mThread.Join(TimeSpan.FromSeconds(10))
        mDone = True
    End Sub
End Class

Public Module Support
    ''' <summary>
    ''' Lazy builds and starts the pump once, thread-safely, on the first access to Value.
    ''' </summary>
    Private ReadOnly mPump As New Lazy(Of Launcher.DataReceivedPump)(Function()
                                                                Dim pump As New Launcher.DataReceivedPump()
                                                                pump.Start()
                                                                Return pump
                                                            End Function)

    ''' <summary>Starts the launcher's DataReceived pump once in this process.</summary>
    Public Sub EnsurePump()
        Dim started = mPump.Value
    End Sub

    ''' <summary>
    ''' The condition is checked before the clock, so one that is already true returns at once;
    ''' otherwise a TimeoutException carrying what is thrown once seconds have passed.
    ''' </summary>
    Public Sub WaitFor(condition As Func(Of Boolean), what As String, Optional seconds As Integer = 20)
        Dim clock = Stopwatch.StartNew()
        Do Until condition()
            If clock.Elapsed.TotalSeconds > seconds Then Throw New TimeoutException(what)
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Starts socat with two addresses and waits for the first one's link.</summary>
    Public Function Socat(link As String, other As String) As Process
        ' Deleting a stale link first makes the wait below see only the link the new socat
        ' creates.
        File.Delete(link)
        Dim p = Process.Start(New ProcessStartInfo("socat", $"PTY,link={link},raw,echo=0 {other}") With {.UseShellExecute = False})
        WaitFor(Function() File.Exists(link), "socat's pty")
        Return p
    End Function

    ''' <summary>Ends p with SIGTERM, so socat removes its link and ends its EXEC child.</summary>
    Public Sub StopProcess(p As Process)
        ' Without a signal option, kill sends SIGTERM; waiting on p as well ensures socat has
        ' fully exited before the next test reuses the link.
        Process.Start("kill", CStr(p.Id)).WaitForExit()
        p.WaitForExit()
    End Sub

    ''' <summary>Opens the form's serial port on portName through Cbo_Port and Btn_OpenPort.</summary>
    Public Sub Connect(host As FormHost(Of Form1), portName As String)
        host.Ui(Sub(f)
                    ' The name is added directly, so a pty link missing from the dropdown's list
                    ' can still be chosen.
                    f.Cbo_Port.Items.Add(portName)
                    f.Cbo_Port.SelectedItem = portName
                    f.Btn_OpenPort.PerformClick()
                End Sub)
        Assert.True(host.Ui(Function(f) f.SerialPort1.IsOpen), "the port did not open")
    End Sub

    ''' <summary>Raises a control's protected event method, as a user's action would.</summary>
    Public Sub Raise(target As Object, method As String, args As EventArgs)
        ' Finds the non-public instance overload whose single parameter is exactly the argument's
        ' runtime type.
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ''' <summary>The rows of table whose GUID is guid.</summary>
    Public Function RowsOf(connection As DbConnection, table As String, guid As String) As DataTable
        ' The connection is disposed on return, so each call needs a fresh connection object.
        Using connection
            connection.Open()
            Using cmd = connection.CreateCommand()
                ' The table name is spliced in backquotes, which both SQLite and MySQL accept,
                ' while the GUID is bound as a parameter.
                cmd.CommandText = $"SELECT * FROM `{table}` WHERE GUID = @guid"
                Dim p = cmd.CreateParameter()
                p.ParameterName = "@guid"
                p.Value = guid
                cmd.Parameters.Add(p)
                Dim rows As New DataTable
                ' Load copies every row, so the table stays usable after the connection closes.
                rows.Load(cmd.ExecuteReader())
                Return rows
            End Using
        End Using
    End Function

    Public Function Sqlite(f As Form1) As DbConnection
        Return New Mono.Data.Sqlite.SqliteConnection("Data Source=" & f.Sqlitedbpath)
    End Function

    ''' <summary>A data frame for keyCount keys: the active-key mask, then each key's three channels.</summary>
    Public Function DataFrame(keyCount As Integer, mask As Integer, ParamArray channels As Integer()) As Byte()
        ' Length is 4 header bytes plus 18 per key; 5 keys give 94.
        Dim frame(4 + keyCount * 18 - 1) As Byte
        ' Bytes 13 and 10 open the frame, followed by the mask high byte first.
        frame(0) = 13
        frame(1) = 10
        frame(2) = CByte(mask >> 8)
        frame(3) = CByte(mask And &HFF)
        For i As Integer = 0 To channels.Length - 1
            ' Channel i belongs to key i\3 and sits 4 bytes into that key's block plus 6 per
            ' channel. For example, i=4 gives 4+18+4+6 = 32, written high byte first over two
            ' bytes.
            Dim at = 4 + (i \ 3) * 18 + 4 + (i Mod 3) * 6
            frame(at) = CByte(channels(i) >> 8)
            frame(at + 1) = CByte(channels(i) And &HFF)
        Next
        Return frame
    End Function
End Module
