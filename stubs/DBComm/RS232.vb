' Stand-in for the DBComm library's RS232 class. No serial port can be used here, so COM n is a
' TCP connection to localhost, port DBCOMM_BASE_PORT + n. Only the members LorveVia calls.
Public Class RS232

    Public Enum BaudRates
        Baud300 = 300
        Baud600 = 600
        Baud1200 = 1200
        Baud2400 = 2400
        Baud4800 = 4800
        Baud9600 = 9600
        Baud19200 = 19200
    End Enum

    Public Enum DataSizes
        Bits8 = 8
    End Enum

    Public Enum Parities
        None
    End Enum

    Public Enum StopBits
        One = 1
    End Enum

    ''' <summary>
    ''' Raised when ReceiveThreshold bytes or more wait, on the thread that created this object,
    ''' through its message loop.
    ''' </summary>
    Public Event OnComm(ByVal sender As Object, ByVal e As CommEventArgs)

    Public CommPort As Integer
    Public BaudRate As BaudRates
    Public DataSize As DataSizes
    Public Parity As Parities
    Public StopBit As StopBits
    Public InBufferSize As Integer
    Public InputLength As Integer
    Public ReceiveThreshold As Integer

    Private ReadOnly _context As SynchronizationContext = If(SynchronizationContext.Current, New SynchronizationContext)
    Private ReadOnly _buffer As New StringBuilder
    Private _client As TcpClient

    ''' <summary>
    ''' The localhost TCP port that stands for COM n: DBCOMM_BASE_PORT (default 47000) + n.
    ''' </summary>
    Public Shared Function TcpPort(ByVal comPort As Integer) As Integer
        Dim base As String = Environment.GetEnvironmentVariable("DBCOMM_BASE_PORT")
        Return If(String.IsNullOrEmpty(base), 47000, CInt(base)) + comPort
    End Function

    ''' <summary>
    ''' True connects to COM CommPort and throws when nothing answers there; False closes.
    ''' </summary>
    Public Property PortOpen As Boolean
        Get
            Return _client IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            If value Then
                _client = New TcpClient("127.0.0.1", TcpPort(CommPort))
                SyncLock _buffer
                    _buffer.Clear()
                End SyncLock
                Dim reader As New Thread(AddressOf Receive) With {.IsBackground = True}
                reader.Start(_client)
            ElseIf _client IsNot Nothing Then
                _client.Close()
                _client = Nothing
            End If
        End Set
    End Property

    Public ReadOnly Property InBufferCount As Integer
        Get
            SyncLock _buffer
                Return _buffer.Length
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Takes the waiting bytes, one character each; InputLength 0 takes all of them.
    ''' </summary>
    Public ReadOnly Property Input As String
        Get
            SyncLock _buffer
                Dim count As Integer = _buffer.Length
                If InputLength > 0 Then count = Math.Min(InputLength, count)
                Dim text As String = _buffer.ToString(0, count)
                _buffer.Remove(0, count)
                Return text
            End SyncLock
        End Get
    End Property

    Public Sub Output(ByVal data As Byte())
        If _client Is Nothing Then Throw New InvalidOperationException("Port is not open")
        _client.GetStream().Write(data, 0, data.Length)
    End Sub

    Private Sub Receive(ByVal client As Object)
        Dim data(4095) As Byte
        Try
            Dim stream As NetworkStream = CType(client, TcpClient).GetStream()
            Dim count As Integer = stream.Read(data, 0, data.Length)
            Do While count > 0
                SyncLock _buffer
                    For i As Integer = 0 To count - 1
                        _buffer.Append(ChrW(data(i)))
                    Next
                End SyncLock
                _context.Post(AddressOf Notify, Nothing)
                count = stream.Read(data, 0, data.Length)
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
            ' PortOpen = False closed the connection.
        End Try
    End Sub

    Private Sub Notify(ByVal state As Object)
        If ReceiveThreshold > 0 AndAlso InBufferCount >= ReceiveThreshold Then
            RaiseEvent OnComm(Me, New CommEventArgs(CommEvents.Receive))
        End If
    End Sub

End Class
