' Stand-in for the devices on LorveVia's serial lines: the remote display, and the scale or
' bar-code source. "Display.exe N [address] [end]" listens as COM N (localhost, port
' DBCOMM_BASE_PORT + N), prints each frame it receives, answers it as the display does, and sends
' each line typed on its input, with <NAME> tokens turned into control characters.
Module Program

    Sub Main(ByVal args() As String)
        Dim device As New Device(CInt(args(0)), If(args.Length > 1, args(1), ""), If(args.Length > 2, args(2), "<LF>"))
        AddHandler device.FrameReceived, Sub(frame) Console.WriteLine(convert_to_ASCII(frame))
        device.Start()
        Console.WriteLine("COM" & args(0) & " listening on localhost:" & RS232.TcpPort(CInt(args(0))))
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            device.Send(line)
            line = Console.ReadLine()
        Loop
        device.Stop()
    End Sub

End Module

''' <summary>
''' One device on COM n. A frame ends at the end character; each frame that begins with the
''' address is answered with the same frame followed by "*".
''' </summary>
Public Class Device

    Public Event FrameReceived(ByVal frame As String)

    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding("iso-8859-1")
    Private ReadOnly _listener As TcpListener
    Private ReadOnly _address As String
    Private ReadOnly _end As String
    Private _stream As NetworkStream

    ''' <param name="address">Address and end character in &lt;NAME&gt; form; the end defaults to a line feed.</param>
    Public Sub New(ByVal comPort As Integer, ByVal address As String, Optional ByVal endChar As String = "<LF>")
        _listener = New TcpListener(IPAddress.Loopback, RS232.TcpPort(comPort))
        _address = convert_from_ASCII(address)
        _end = convert_from_ASCII(endChar)
    End Sub

    Public Sub Start()
        _listener.Start()
        Dim server As New Thread(AddressOf Serve) With {.IsBackground = True}
        server.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Stop()
        If _stream IsNot Nothing Then _stream.Close()
    End Sub

    ''' <summary>
    ''' Sends text in &lt;NAME&gt; form to the connected program, if one is connected.
    ''' </summary>
    Public Sub Send(ByVal text As String)
        Dim data() As Byte = Latin1.GetBytes(convert_from_ASCII(text))
        If _stream IsNot Nothing Then _stream.Write(data, 0, data.Length)
    End Sub

    ' Accepts again after each disconnect: the program opens and closes its ports often.
    Private Sub Serve()
        Try
            Do
                Using client As TcpClient = _listener.AcceptTcpClient()
                    _stream = client.GetStream()
                    Try
                        Receive()
                    Catch ex As IOException
                    End Try
                    _stream = Nothing
                End Using
            Loop
        Catch ex As Exception
            ' Stop ended the listener.
        End Try
    End Sub

    Private Sub Receive()
        Dim frame As String = ""
        Dim data(4095) As Byte
        Dim count As Integer = _stream.Read(data, 0, data.Length)
        Do While count > 0
            For Each c As Char In Latin1.GetString(data, 0, count)
                frame &= c
                If frame.EndsWith(_end, StringComparison.Ordinal) Then
                    RaiseEvent FrameReceived(frame)
                    If frame.StartsWith(_address, StringComparison.Ordinal) Then
                        Dim answer() As Byte = Latin1.GetBytes(frame & "*")
                        _stream.Write(answer, 0, answer.Length)
                    End If
                    frame = ""
                End If
            Next
            count = _stream.Read(data, 0, data.Length)
        Loop
    End Sub

End Class
