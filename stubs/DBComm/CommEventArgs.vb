' Stand-in for the DBComm library's event arguments: only data received is reported here.
Public Enum CommEvents
    Receive = 2
End Enum

Public Class CommEventArgs
    Inherits EventArgs

    Private ReadOnly _event As CommEvents

    Public Sub New(ByVal commEvent As CommEvents)
        _event = commEvent
    End Sub

    Public ReadOnly Property [Event] As CommEvents
        Get
            Return _event
        End Get
    End Property

End Class
