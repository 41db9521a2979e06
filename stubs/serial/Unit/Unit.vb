' Stand-in for the keypad unit on the serial line: a plain device simulator that speaks on standard
' input and output, which socat links to a pty (/dev/ttyUSB0). It answers either identity request
' with a C0 identity frame, and the data request AF 01 07 4A 03 01 FA with a stream of data frames,
' one every 100 ms, that presses one key at a time and then goes quiet.
' Usage: mono Unit.exe [key count, 5 by default]
Module Unit
    Const DefaultKeyCount As Integer = 5
    Const FramesPerKey As Integer = 8

    Sub Main(args As String())
        Dim keys = If(args.Length > 0, CInt(args(0)), DefaultKeyCount)
        Dim input = Console.OpenStandardInput()
        Dim output = Console.OpenStandardOutput()
        Dim buffer As New List(Of Byte)
        Dim one(0) As Byte
        Do While input.Read(one, 0, 1) = 1
            buffer.Add(one(0))
            If buffer(0) = &H1 AndAlso buffer.Count = 12 Then
                If buffer(7) = &HC0 Then Send(output, IdentityFrame(buffer(1)))
                buffer.Clear()
            ElseIf buffer(0) = &HAF AndAlso buffer.Count = 7 Then
                For Each frame In DataFrames(keys)
                    Send(output, frame)
                    Thread.Sleep(100)
                Next
                buffer.Clear()
            ElseIf buffer(0) <> &H1 AndAlso buffer(0) <> &HAF Then
                buffer.Clear()
            End If
        Loop
    End Sub

    Private Sub Send(output As Stream, frame As Byte())
        output.Write(frame, 0, frame.Length)
        output.Flush()
    End Sub

    ''' <summary>
    ''' Byte 1 echoes the request's, byte 2 is the type, byte 7 C0, bytes 9 and 10 the boot and app
    ''' versions, then the UUID and the name, each after its length, and a last byte that makes all
    ''' bytes add up to FF. Each answer names a new unit.
    ''' </summary>
    Function IdentityFrame(address As Byte) As Byte()
        Dim name = Text.Encoding.ASCII.GetBytes("KEYPAD-UNIT")
        Dim frame As New List(Of Byte) From {&H1, address, &H5, &H1, &H0, &H0, &H0, &HC0, &H0, &H2, &H7}
        Dim uuid = Guid.NewGuid().ToByteArray()
        frame.Add(CByte(uuid.Length))
        frame.AddRange(uuid)
        frame.Add(CByte(name.Length))
        frame.AddRange(name)
        Dim sum = frame.Sum(Function(b) CInt(b))
        frame.Add(CByte((&HFF - sum) And &HFF))
        Return frame.ToArray()
    End Function

    ''' <summary>
    ''' 0D 0A, the big-endian mask of the pressed key, then 18 bytes a key with its three channels
    ''' big-endian at block offsets 4, 10 and 16. Each key is held for FramesPerKey frames whose
    ''' values step through 1 to 4 (below, inside and above limits of 2 to 3); the last frames
    ''' press nothing.
    ''' </summary>
    Iterator Function DataFrames(keys As Integer) As IEnumerable(Of Byte())
        For frameIndex As Integer = 0 To (keys + 1) * FramesPerKey - 1
            Dim pressed = frameIndex \ FramesPerKey + 1
            Dim frame(4 + keys * 18 - 1) As Byte
            frame(0) = &HD
            frame(1) = &HA
            Dim mask = If(pressed <= keys, 1 << (pressed - 1), 0)
            frame(2) = CByte(mask >> 8)
            frame(3) = CByte(mask And &HFF)
            For key As Integer = 1 To keys
                Dim value = If(key = pressed, 1 + (frameIndex + key) Mod 4, 0)
                For Each offset In {4, 10, 16}
                    frame(4 + (key - 1) * 18 + offset + 1) = CByte(value)
                Next
            Next
            Yield frame
        Next
    End Function
End Module
