' Stand-in for the DBComm library's General module: the ASCII control characters written as
' <NAME> tokens, as in "VALVINOR<ESC>0" and "<STX>   0.00 lg<CR><LF>".
Public Module General

    ' The names of the characters 0 to 31, in order.
    Private ReadOnly Names() As String = {"NUL", "SOH", "STX", "ETX", "EOT", "ENQ", "ACK", "BEL",
        "BS", "HT", "LF", "VT", "FF", "CR", "SO", "SI", "DLE", "DC1", "DC2", "DC3", "DC4", "NAK",
        "SYN", "ETB", "CAN", "EM", "SUB", "ESC", "FS", "GS", "RS", "US"}

    ''' <summary>
    ''' Turns each &lt;NAME&gt; token into its control character; other text is unchanged.
    ''' </summary>
    Public Function convert_from_ASCII(ByVal text As String) As String
        For i As Integer = 0 To Names.Length - 1
            text = text.Replace("<" & Names(i) & ">", ChrW(i))
        Next
        Return text
    End Function

    ''' <summary>
    ''' Turns each control character into its &lt;NAME&gt; token, for display.
    ''' </summary>
    Public Function convert_to_ASCII(ByVal text As String) As String
        For i As Integer = 0 To Names.Length - 1
            text = text.Replace(ChrW(i), "<" & Names(i) & ">")
        Next
        Return text
    End Function

End Module
