' Form1's serial-port side links two RS-232 ports: data arriving on the first port is collected
' and checked against a frame ending, while data from the second port is handed to a timer that
' builds and sends a reply. The OnComm handlers drain each port's buffer into WriteMessage or
' WriteMessage2, and WriteMessage2 raises new_data, which Timer1_Tick polls and then clears after
' sending. The two initialize routines must run before PortOpen is set, and they share the _port,
' _baud, _data and _parity fields, so those hold whichever port was set up last. On closing, the
' form saves its control values to ComSettings.ini in a fixed order.
Imports System.Text
Imports DBComm.RS232
Imports DBComm

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each port is closed in its own Try, so a failure closing one port still lets the other close
    ''' and the settings be saved.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            Close_Port()
        Catch ex As Exception
        End Try
        Try
            Close_Port2()
        Catch ex As Exception
        End Try
        Try
            ' OpenMode.Output replaces any existing file, and the relative name resolves against
            ' the current directory. The line order is the file format, so any code that reads it
            ' back must use the same order; adding or moving a line shifts every value after it.
            FileOpen(1, "ComSettings.ini", OpenMode.Output)
            PrintLine(1, CStr(ComboBox1.SelectedIndex))
            PrintLine(1, CStr(ComboBox2.SelectedIndex))
            PrintLine(1, CStr(ComboBox3.SelectedIndex))
            PrintLine(1, CStr(ComboBox4.SelectedIndex))
            PrintLine(1, CStr(ComboBox5.SelectedIndex))
            PrintLine(1, CStr(ComboBox6.SelectedIndex))
            PrintLine(1, CStr(ComboBox7.SelectedIndex))
            PrintLine(1, CStr(ComboBox8.SelectedIndex))
            PrintLine(1, CStr(ComboBox9.SelectedIndex))
            PrintLine(1, CStr(ComboBox10.SelectedIndex))
            PrintLine(1, CStr(ComboBox11.SelectedIndex))
            PrintLine(1, CStr(ComboBox12.SelectedIndex))
            PrintLine(1, CStr(ComboBox13.SelectedIndex))
            PrintLine(1, CStr(ComboBox14.SelectedIndex))
            PrintLine(1, CStr(ComboBox15.SelectedIndex))
            PrintLine(1, CStr(ComboBox16.SelectedIndex))
            PrintLine(1, CStr(ComboBox17.SelectedIndex))
            PrintLine(1, CStr(ComboBox18.SelectedIndex))
            PrintLine(1, CStr(ComboBox19.SelectedIndex))
            PrintLine(1, CStr(ComboBox20.SelectedIndex))
            PrintLine(1, CStr(ComboBox21.SelectedIndex))
            PrintLine(1, CStr(ComboBox22.SelectedIndex))
            PrintLine(1, CStr(ComboBox23.SelectedIndex))
            PrintLine(1, CStr(ComboBox24.SelectedIndex))
            PrintLine(1, CStr(ComboBox25.SelectedIndex))
            PrintLine(1, CStr(ComboBox26.SelectedIndex))
            PrintLine(1, CStr(ComboBox27.SelectedIndex))
            PrintLine(1, CStr(ComboBox28.SelectedIndex))
            PrintLine(1, CStr(ComboBox29.SelectedIndex))
            PrintLine(1, CStr(ComboBox30.SelectedIndex))
            PrintLine(1, CStr(ComboBox31.SelectedIndex))
            PrintLine(1, CStr(ComboBox34.SelectedIndex))
            PrintLine(1, CStr(ComboBox35.SelectedIndex))
            PrintLine(1, CStr(ComboBox38.SelectedIndex))
            PrintLine(1, CStr(ComboBox44.SelectedIndex))
            PrintLine(1, CStr(ComboBox45.SelectedIndex))
            PrintLine(1, CStr(ComboBox46.SelectedIndex))
            PrintLine(1, CStr(ComboBox47.SelectedIndex))
            PrintLine(1, CStr(ComboBox48.SelectedIndex))
            PrintLine(1, CStr(ComboBox49.SelectedIndex))
            PrintLine(1, CStr(ComboBox50.SelectedIndex))
            PrintLine(1, TextBox10.Text)
            PrintLine(1, TextBox12.Text)
            PrintLine(1, CStr(ComboBox54.SelectedIndex))
            PrintLine(1, CStr(ComboBox55.SelectedIndex))
            PrintLine(1, CStr(ComboBox56.SelectedIndex))
            PrintLine(1, CStr(ComboBox57.SelectedIndex))
            PrintLine(1, CStr(ComboBox58.SelectedIndex))
            PrintLine(1, CStr(ComboBox59.SelectedIndex))
            PrintLine(1, CStr(ComboBox60.SelectedIndex))
            PrintLine(1, CStr(ComboBox33.SelectedIndex))
            PrintLine(1, CStr(ComboBox36.SelectedIndex))
            PrintLine(1, CStr(ComboBox37.SelectedIndex))
            PrintLine(1, CStr(ComboBox39.SelectedIndex))
            PrintLine(1, CStr(ComboBox40.SelectedIndex))
            PrintLine(1, CStr(ComboBox41.SelectedIndex))
            PrintLine(1, TxtMessage1.Text)
            PrintLine(1, TxtMessage2.Text)
            PrintLine(1, TxtMessage3.Text)
            PrintLine(1, TxtMessage4.Text)
            PrintLine(1, TxtMessage5.Text)
            PrintLine(1, TxtMessage6.Text)
            PrintLine(1, TxtMessage7.Text)
            PrintLine(1, TxtMessage8.Text)
            PrintLine(1, TxtMessage10.Text)
            PrintLine(1, TxtMessage11.Text)
            PrintLine(1, TxtMessage12.Text)
            PrintLine(1, TxtMessage13.Text)
            PrintLine(1, TxtMessage14.Text)
            PrintLine(1, TxtMessage15.Text)
            PrintLine(1, TxtMessage16.Text)
            PrintLine(1, TxtMessage17.Text)
            PrintLine(1, TxtMessage18.Text)
            PrintLine(1, TxtMessage19.Text)
            PrintLine(1, TxtMessage20.Text)
            PrintLine(1, TxtMessage21.Text)
            PrintLine(1, TextBox4.Text)
            PrintLine(1, TextBox5.Text)
            PrintLine(1, Txt_Min_Val.Text)
            PrintLine(1, Txt_max_val.Text)
            PrintLine(1, Txt_Mon1.Text)
            PrintLine(1, Txt_Mon2.Text)
            ' CStr on a Boolean writes "True" or "False".
            PrintLine(1, CStr(CheckBox9.Checked))
            PrintLine(1, CStr(CheckBox21.Checked))
            PrintLine(1, CStr(CheckBox22.Checked))
            PrintLine(1, CStr(CheckBox23.Checked))
            PrintLine(1, CStr(CheckBox24.Checked))
            PrintLine(1, CStr(RadioButton1.Checked))
            PrintLine(1, CStr(RadioButton2.Checked))
            PrintLine(1, CStr(RadioButton3.Checked))
            PrintLine(1, TextBox6.Text)
            PrintLine(1, TextBox7.Text)
            PrintLine(1, CStr(ComboBox52.SelectedIndex))
            PrintLine(1, CStr(ComboBox42.SelectedIndex))
            PrintLine(1, CStr(ComboBox43.SelectedIndex))
        Catch ex As Exception
        Finally
            ' FileClose runs in Finally so file number 1 is released even when a write throws
            ' partway.
            FileClose(1)
        End Try
    End Sub

    ''' <summary>
    ''' Any exception while opening or closing counts as unavailable. This leaves _rs232.CommPort
    ''' set to the tested port.
    ''' </summary>
    Private Function IsPortAvailable(ByVal port As Integer) As Boolean
        Try
            _rs232.CommPort = port
            _rs232.PortOpen = True
            _rs232.PortOpen = False
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub Open_Port()
        ' All settings are applied before PortOpen is set to True.
        initialize_port()

        _rs232.InBufferSize = 4096
        _rs232.InputLength = 0
        _rs232.ReceiveThreshold = 1

        _rs232.PortOpen = True

        ' The port selector stays disabled while the port is open; Close_Port enables it again.
        ComboBox1.Enabled = False
    End Sub

    Private Sub Open_Port2()
        initialize_port2()

        _rs232_2.InBufferSize = 4096
        _rs232_2.InputLength = 0
        _rs232_2.ReceiveThreshold = 1

        _rs232_2.PortOpen = True

        ' ComboBox34 selects the second port, so it is locked the same way as ComboBox1.
        ComboBox34.Enabled = False
    End Sub

    Private Sub Close_Port()
        _rs232.PortOpen = False

        ComboBox1.Enabled = True
        ' Closing either port enables the transmit and trigger buttons.
        btn_transmit.Enabled = True
        Btn_trig_connect.Enabled = True
    End Sub

    Private Sub Close_Port2()
        _rs232_2.PortOpen = False

        ComboBox34.Enabled = True
        btn_transmit.Enabled = True
        Btn_trig_connect.Enabled = True
    End Sub

    Public Function initialize_port() As Boolean
        ' Mid is 1-based, so the port number starts at the fourth character: "COM3" gives 3 and
        ' "COM10" gives 10. Text of three characters or fewer gives an empty string, which CInt
        ' rejects.
        _port = CInt(Mid(ComboBox1.Text, 4))

        ' Indexes 1, 2, 4, 5, 6 and 7 map to 300, 600, 2400, 4800, 9600 and 19200 baud; index 0,
        ' index 3 and any other index, including -1 for no selection, fall to 1200.
        Select Case (ComboBox32.SelectedIndex)
            Case 1
                _baud = BaudRates.Baud300
            Case 2
                _baud = BaudRates.Baud600
            Case 4
                _baud = BaudRates.Baud2400
            Case 5
                _baud = BaudRates.Baud4800
            Case 6
                _baud = BaudRates.Baud9600
            Case 7
                _baud = BaudRates.Baud19200
            Case Else
                _baud = BaudRates.Baud1200
        End Select


        _data = DataSizes.Bits8
        _parity = Parities.None

        _rs232.CommPort = _port
        _rs232.BaudRate = _baud
        _rs232.DataSize = _data
        _rs232.Parity = _parity
        _rs232.StopBit = StopBits.One

        Return True
    End Function

    Public Function initialize_port2() As Boolean
        ' Writes the shared _port field, replacing the value initialize_port stored.
        _port = CInt(Mid(ComboBox34.Text, 4))

        ' This list is read from index 0: 0 gives 300, 1 gives 600, 3 to 6 give 2400 to 19200, and
        ' 2, -1 or any other index gives 1200.
        Select Case (ComboBox35.SelectedIndex)
            Case 0
                _baud = BaudRates.Baud300
            Case 1
                _baud = BaudRates.Baud600
            Case 3
                _baud = BaudRates.Baud2400
            Case 4
                _baud = BaudRates.Baud4800
            Case 5
                _baud = BaudRates.Baud9600
            Case 6
                _baud = BaudRates.Baud19200
            Case Else
                _baud = BaudRates.Baud1200
        End Select


        _data = DataSizes.Bits8
        _parity = Parities.None

        _rs232_2.CommPort = _port
        _rs232_2.BaudRate = _baud
        _rs232_2.DataSize = _data
        _rs232_2.Parity = _parity
        _rs232_2.StopBit = StopBits.One

        Return True
    End Function

    Private Sub oCP_OnComm(ByVal sender As Object, ByVal e As CommEventArgs) Handles _rs232.OnComm
        ' store the last XOnComm event in a global variable for display later 
        last_event = e.Event

        ' read and print any incoming text 
        If _rs232.InBufferCount > 0 Then
            ' Input is read until InBufferCount reaches zero, so each event drains the buffer and
            ' passes every chunk to WriteMessage in order.
            Do
                WriteMessage(_rs232.Input)
            Loop While _rs232.InBufferCount <> 0
        End If
    End Sub

    ''' <summary>
    ''' last_event is shared with oCP_OnComm, so it holds the event from whichever port raised one
    ''' most recently.
    ''' </summary>
    Private Sub oCP_OnComm2(ByVal sender As Object, ByVal e As CommEventArgs) Handles _rs232_2.OnComm
        ' store the last XOnComm event in a global variable for display later 
        last_event = e.Event

        ' read and print any incoming text 
        If _rs232_2.InBufferCount > 0 Then
            Do
                WriteMessage2(_rs232_2.Input)
            Loop While _rs232_2.InBufferCount <> 0
        End If

    End Sub

    Private Sub WriteMessage(ByVal message As String)
        ' InStream keeps growing until it ends with the validator and is cleared, so each call
        ' shows the whole collected text again.
        InStream &= message
        ' Null characters are removed before the ending check so they cannot sit between the frame
        ' and the end.
        InStream = Replace(InStream, vbNullChar, "")
        Dim sValidatorCode As String = DataStream & "*"
        TextBox1.Text += (General.convert_to_ASCII(InStream)) + System.Environment.NewLine
        ' The collected text must end with the frame and "*": with DataStream "AB", "AB*" and
        ' "xAB*" verify, "AB" and "AB*x" don't.
        If (InStream.EndsWith(sValidatorCode, StringComparison.Ordinal)) Then
            InStream = ""
            verified = True
            TextBox1.Text += "VERIFIED STREAM" & vbNewLine
        End If

        ' Refresh repaints the form at once, so the text box shows each chunk as it arrives.
        Me.Refresh()
    End Sub

    Private Sub WriteMessage2(ByVal message As String)
        ' Chunks are not collected here: InStream is replaced by each chunk and cleared at the
        ' end. Because InStream is shared with WriteMessage, this also drops any partial text
        ' gathered from the first port.
        InStream = message
        ' Label27 keeps the latest chunk, and Timer1_Tick compares it with TxtMessage20.
        Label27.Text = (General.convert_to_ASCII(InStream))
        ' carriage return hex = 0D char = chr(13)
        ' linefeed hex = 0A char = chr(10)
        TextBox1.Text += (General.convert_to_ASCII(InStream))
        InStream = ""
        ' new_data tells Timer1_Tick that Label27 holds a chunk it has not handled yet.
        new_data = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim outData As String = ""
        If (new_data = True) Then
            ' An exact match with TxtMessage20 counts as a trigger; any other chunk is sent on as
            ' data.
            If (TxtMessage20.Text = Label27.Text) Then

                ' TRIGGER SIGNAL RECEIVED

                If (TextBox12.Text <> "" And CheckBox23.Checked = True) Then
                    outData += General.convert_from_ASCII(TextBox12.Text)
                End If

                If (RadioButton1.Checked = True) Then  'CURRENT TIME
                    ' Index 2 adds two spaces and index 3 adds four; any other index adds none.
                    If (ComboBox38.SelectedIndex = 2) Then ' ADD 2 SPACES
                        outData = outData & "  "
                    ElseIf (ComboBox38.SelectedIndex = 3) Then ' ADD 4 SPACES
                        outData = outData & "    "
                    End If
                    ' PadLeft(8) right-aligns the time in eight characters: 9:05 AM is seven
                    ' characters and becomes " 9:05 AM", while 12:30 PM already fills eight.
                    outData = outData & Format(DateTime.Now, "h:mm tt").PadLeft(8)
                End If


                If (RadioButton2.Checked = True) Then ' CUSTOM MESSAGE
                    outData += General.convert_from_ASCII(TxtMessage21.Text)
                End If

                If (CheckBox24.Checked = True) Then
                    If TextBox10.Text = "" Then
                        outData += vbLf
                    Else
                        outData += General.convert_from_ASCII(TextBox10.Text)
                    End If
                End If

                If (RadioButton3.Checked = True) Then  ' LAST RECEIVED
                    ' This choice discards everything built above, so nothing is sent for a
                    ' trigger.
                    outData = ""
                End If
            Else
                ' BAR DTA RECEIVED

                If (TextBox12.Text <> "" And CheckBox21.Checked = True) Then
                    outData += General.convert_from_ASCII(TextBox12.Text)
                End If

                ' The received chunk is sent on between the prefix and suffix, each enabled by its
                ' own check box.
                outData += General.convert_from_ASCII(Label27.Text)

                If (CheckBox22.Checked = True) Then
                    If TextBox10.Text = "" Then
                        outData += vbLf
                    Else
                        outData += General.convert_from_ASCII(TextBox10.Text)
                    End If
                End If

            End If
            ' Label68 shows the built output converted back for display.
            Label68.Text = General.convert_to_ASCII(outData)
            Try

                ' When both objects use the same port number, the reply goes out through the
                ' second object; otherwise it is sent on the first port.
                If (_rs232_2.CommPort = _rs232.CommPort) Then
                    If (outData <> "") Then
                        _rs232_2.Output(Encoding.ASCII.GetBytes(outData))
                    End If
                ElseIf (outData <> "") Then
                    _rs232.Output(Encoding.ASCII.GetBytes(outData))
                End If
                ' An empty outData is not sent but still counts as handled.
                new_data = False
            Catch ex As Exception
                MessageBox.Show("Unable to write to comm port")
                ' On a write failure new_data stays True, but stopping the timer means the chunk
                ' is not sent again until Timer1 is enabled.
                Timer1.Enabled = False
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Unchecks 21 boxes. CheckBox9 and CheckBox21 to CheckBox24 are skipped; those five are the
    ''' ones saved to ComSettings.ini.
    ''' </summary>
    Private Sub clear_checkboxes()
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False
        CheckBox6.Checked = False
        CheckBox7.Checked = False
        CheckBox8.Checked = False
        CheckBox10.Checked = False
        CheckBox11.Checked = False
        CheckBox12.Checked = False
        CheckBox13.Checked = False
        CheckBox14.Checked = False
        CheckBox15.Checked = False
        CheckBox16.Checked = False
        CheckBox17.Checked = False
        CheckBox18.Checked = False
        CheckBox19.Checked = False
        CheckBox20.Checked = False
        CheckBox25.Checked = False
        CheckBox26.Checked = False
    End Sub
End Class
