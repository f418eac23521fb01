''' <summary>
''' One test's world, all on the test's thread: its own working folder and loopback ports, the
''' Display stand-ins it starts as COM n and the form it opens. Dispose closes them all.
''' </summary>
Friend Class Session
    Implements IDisposable

    Private Shared ReadOnly Ports As New Random()
    Private ReadOnly _home As String = Environment.CurrentDirectory
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly _devices As New List(Of Display.Device)

    ''' <summary>The frames each device received, by its COM number.</summary>
    Public ReadOnly Frames As New Dictionary(Of Integer, ConcurrentQueue(Of String))
    Public Form As Form1
    ''' <summary>How many message boxes DismissMessages has closed.</summary>
    Public Messages As Integer
    Private ReadOnly _closer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New()
        Directory.CreateDirectory(_folder)
        Environment.CurrentDirectory = _folder
        Environment.SetEnvironmentVariable("DBCOMM_BASE_PORT", CStr(20000 + Ports.Next(1000) * 40))
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    Public Function Device(ByVal n As Integer, Optional ByVal address As String = "", Optional ByVal endChar As String = "<LF>") As Display.Device
        Dim started As New Display.Device(n, address, endChar)
        Frames(n) = New ConcurrentQueue(Of String)
        AddHandler started.FrameReceived, AddressOf Frames(n).Enqueue
        started.Start()
        _devices.Add(started)
        Return started
    End Function

    ''' <summary>Creates and shows Form1 as the program's start does; its Load probes the ports.</summary>
    Public Function Open() As Form1
        Form = New Form1()
        Form.Show()
        Return Form
    End Function

    ''' <summary>Connects the trigger tab to COM2, as the second port, and gives the link time to settle.</summary>
    Public Sub ConnectTrigger()
        Form.TabControl1.SelectedTab = Form.TabTrig
        Form.ComboBox34.SelectedIndex = 1
        Form.Btn_trig_connect.PerformClick()
        PumpUntil(Function() False, 0.5)
    End Sub

    ''' <summary>From now on closes each message box the form shows, as a user clicking OK does.</summary>
    Public Sub DismissMessages()
        AddHandler _closer.Tick, Sub()
                                     For Each shown As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                         If shown IsNot Form Then shown.Close() : Messages += 1
                                     Next
                                 End Sub
        _closer.Start()
    End Sub

    ''' <summary>Pumps the form's messages until done or the time runs out.</summary>
    Public Shared Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return done()
    End Function

    ''' <summary>Sends from a device and waits until COM n has received its count-th frame.</summary>
    Public Function SendAndWait(ByVal source As Display.Device, ByVal text As String, ByVal n As Integer, ByVal count As Integer) As String
        source.Send(text)
        Assert.True(PumpUntil(Function() Frames(n).Count >= count), "COM" & n & " received no frame " & count)
        Return Frames(n).ToArray()(count - 1)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _closer.Dispose()
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then Form.Close()
        For Each started As Display.Device In _devices
            started.Stop()
        Next
        Environment.CurrentDirectory = _home
        Directory.Delete(_folder, True)
    End Sub

End Class
