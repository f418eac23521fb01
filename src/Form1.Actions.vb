' Event handlers and helpers that run a serial link to a remote display: they build command
' frames, write them through _rs232 as ASCII bytes, and wait for a reply with Pause, which polls
' the verified flag set by the receive handler. The shared fields address and endchar frame most
' outgoing commands, and set_start_end fills them from TextBox2 and TextBox3. InStream is preset
' before each send, and each frame is echoed in readable form in Label68. The transmit button
' sends every message in a fixed order and ticks one checkbox per answered command. Auto-detect
' tries eight port settings, first without framing and then with it.
Imports DBComm
Imports System.IO
Imports System.Text


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Functions"


    ''' <summary>
    ''' Waits about the given seconds while pumping window messages, so the serial receive handler
    ''' can run and set verified. Returns True as soon as verified is set, and clears it so a later
    ''' wait can't see the same answer twice. Returns False when the time runs out.
    ''' </summary>
    Public Function Pause(ByVal seconds As Double) As Boolean
        ' The deadline is taken once from the local clock, and seconds may be fractional, so
        ' Pause(0.5) waits about half a second.
        Dim time As DateTime = Now.AddSeconds(seconds)

        ' The loop runs flat out. Each pass pumps messages, so paint, timer and click handlers,
        ' including other buttons on this form, can run in the middle of a wait.
        Do While Now <= time
            Application.DoEvents()
            ' verified is tested after DoEvents, so a reply handled during that pump is seen in
            ' the same pass and not a full turn later.
            If verified = True Then
                verified = False
                Return True
            End If
        Loop
        ' With no reply, Pause(2) returns False after about two seconds, and callers store that as
        ' an unticked checkbox.
        Return False
    End Function


    ''' <summary>
    ''' Resets the framing to no address and a line feed terminator, then overrides each from its
    ''' text box through convert_from_ASCII. An empty box keeps its default.
    ''' </summary>
    Private Sub set_start_end()
        address = ""
        endchar = vbLf
        If TextBox3.Text <> "" Then endchar = convert_from_ASCII(TextBox3.Text)
        If TextBox2.Text <> "" Then address = convert_from_ASCII(TextBox2.Text)
    End Sub

#End Region

    ''' <summary>
    ''' Keeps only the newest 5000 characters of the log. For example, 5200 characters become
    ''' Substring(200). Setting Text raises this event again, but the length is then exactly 5000,
    ''' so it doesn't trim a second time.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        If TextBox1.TextLength > 5000 Then
            TextBox1.Text = TextBox1.Text.Substring(TextBox1.TextLength - 5000)
        End If

    End Sub
    ''' <summary>
    ''' Closing the form goes through the normal FormClosing and FormClosed events.
    ''' </summary>
    Private Sub Exit_Prog() Handles MenuExit.Click


        Me.Close()

    End Sub
#Region "screen shot"

    ''' <summary>
    ''' Copies the form's client area pixels into a new bitmap of the same size. The caller owns the
    ''' returned bitmap and must dispose it, as PrintScreen_Click does with Using.
    ''' </summary>
    Private Function GetFormImage() As Bitmap
        Dim g As Graphics = Me.CreateGraphics
        Dim frm_image As New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, g)
        Dim frm_g As Graphics = Graphics.FromImage(frm_image)
        Dim frm_hdc As IntPtr = frm_g.GetHdc
        Dim g_hdc As IntPtr = g.GetHdc
        ' BitBlt works on raw HDCs. While an HDC is held, its Graphics can't be used, so both are
        ' released, and both Graphics disposed, before the bitmap is returned.
        BitBlt(frm_hdc, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height,
        g_hdc, 0, 0, SRCCOPY)
        g.ReleaseHdc(g_hdc)
        frm_g.ReleaseHdc(frm_hdc)
        g.Dispose()
        frm_g.Dispose()
        Return frm_image
    End Function

#End Region

    Private Sub btn_transmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_transmit.Click
        ' The timer and the other connect buttons are turned off first, so nothing else writes to
        ' the port while the long sequence runs.
        Timer1.Enabled = False
        Btn_trig_connect.Enabled = False
        Btn_Auto_Detect.Enabled = False
        ' Old ticks and log text are cleared so that every checkbox after the run reflects only
        ' this run's replies.
        clear_checkboxes()
        InStream = address
        TextBox1.Text = ""

        btn_transmit.Enabled = False
        ' Framing is read from the text boxes before any frame is built, because every TX_ routine
        ' below concatenates address and endchar.
        set_start_end()
        Refresh()
        Try
            ' On failure the port is closed and auto-detect re-enabled before leaving, so a
            ' half-open port isn't left behind.
            Open_Port()
        Catch ex As Exception
            MessageBox.Show("Unable to open comm port")
            Close_Port()
            Btn_Auto_Detect.Enabled = True
            Exit Sub
        End Try

        'PUSH TRANSMIT DIRECT FROM PUSH BUTTONS
        TX_S_Mes1() : Pause(2) 'read BP1
        TX_NoData() : CheckBox17.Checked = Pause(2)
        TX_Min() : CheckBox18.Checked = Pause(2)
        TX_Max() : CheckBox19.Checked = Pause(2)
        TX_S_Mes2() : CheckBox10.Checked = Pause(2)
        TX_S_Mes3() : CheckBox11.Checked = Pause(2)
        TX_S_Mes4() : CheckBox12.Checked = Pause(2)
        TX_S_Mes5() : CheckBox13.Checked = Pause(2)
        TX_S_Mes6() : CheckBox14.Checked = Pause(2)
        TX_S_Mes7() : CheckBox15.Checked = Pause(2)
        TX_S_Mes8() : CheckBox16.Checked = Pause(2)
        TX_R_Mes1() : CheckBox1.Checked = Pause(2)
        TX_R_Mes2() : CheckBox2.Checked = Pause(2)
        TX_R_Mes3() : CheckBox3.Checked = Pause(2)
        TX_R_Mes4() : CheckBox4.Checked = Pause(2)
        TX_R_Mes5() : CheckBox5.Checked = Pause(2)
        TX_R_Mes6() : CheckBox6.Checked = Pause(2)
        TX_R_Mes7() : CheckBox7.Checked = Pause(2)
        TX_R_Mes8() : CheckBox8.Checked = Pause(2)
        TX_Mon1() : CheckBox25.Checked = Pause(2)
        TX_Mon2() : CheckBox26.Checked = Pause(2)
        ' The options frame is the longest one sent, and it gets a three-second wait.
        TX_Options() : CheckBox20.Checked = Pause(3)

        ' After the options frame is sent, the values it carried become the port selection, the
        ' address and the end text. The next set_start_end and Open_Port then use those settings.
        ComboBox32.SelectedIndex = ComboBox50.SelectedIndex
        TextBox2.Text = TextBox12.Text
        TextBox3.Text = TextBox10.Text


        ' The port is closed before the connect buttons come back, so a new connect starts from a
        ' closed port.
        Close_Port()
        Btn_trig_connect.Enabled = True
        Btn_Auto_Detect.Enabled = True
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click 'clear button
        ' Resets the receive buffer, log and reply ticks, but leaves the port state and the
        ' buttons alone.
        InStream = ""
        TextBox1.Text = ""
        clear_checkboxes()
    End Sub


    ''' <summary>
    ''' Both links are opened here. The second port number is compared with the first, so a single
    ''' physical port isn't opened twice. Timer1 starts only when CheckBox9 is ticked, and CheckBox9
    ''' is locked so that choice can't change while connected.
    ''' </summary>
    Private Sub Btn_trig_connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_trig_connect.Click
        CheckBox9.Enabled = False
        Btn_trig_connect.Enabled = False
        Btn_Auto_Detect.Enabled = False
        btn_transmit.Enabled = False
        If CheckBox9.Checked = True Then Timer1.Enabled = True
        Try
            Open_Port2()
            If _rs232_2.CommPort <> _rs232.CommPort Then Open_Port()
        Catch ex As Exception
            MessageBox.Show("Unable to open comm port")
            ' The disconnect handler is reused, so a failed open closes both ports and restores
            ' every button just as a manual disconnect would.
            Btn_Trig_disconnect_Click(sender, e)
        End Try

    End Sub

    Private Sub Btn_Trig_disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Trig_disconnect.Click

        ' Both ports are closed before the controls are re-enabled, and the timer is stopped, so
        ' no timed send reaches a closed port.
        Close_Port2()
        Close_Port()
        Btn_trig_connect.Enabled = True

        Btn_Auto_Detect.Enabled = True
        btn_transmit.Enabled = True
        Timer1.Enabled = False
        CheckBox9.Enabled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Copies Label27's text into TxtMessage20.
        TxtMessage20.Text = Label27.Text
    End Sub

    Private Sub Btn_Auto_Detect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Auto_Detect.Click
        ' The first pass probes with bare frames: no address and a line feed end, matching a
        ' remote in its default state.
        address = ""
        endchar = vbLf
        TextBox1.Text = ""

        Dim i As Integer

        For i = 0 To 7
            ' Selecting the index picks the setting Open_Port uses. If ComboBox32 holds fewer than
            ' eight items, setting an index past the end throws.
            ComboBox32.SelectedIndex = i
            TextBox1.Text &= "trying: " & CStr(ComboBox32.SelectedItem)
            Try
                Open_Port()
            Catch ex As Exception
                MessageBox.Show("Unable to open comm port")
                Exit Sub
            End Try

            Btn_trig_connect.Enabled = False
            btn_transmit.Enabled = False
            ' TX_S_Mes1 is the probe. InStream is emptied after the send, so the reply is
            ' collected into a clean buffer.
            TX_S_Mes1()
            InStream = ""
            If Pause(2) = True Then

                ' After the first answer, one more second lets the rest of the reply arrive before
                ' the port closes. Leaving with Exit Sub keeps ComboBox32 on the working index.
                Pause(1)
                Close_Port()
                TextBox1.Text &= "Successfully found  @ : " & CStr(ComboBox32.SelectedItem) & vbCrLf
                Refresh()
                Btn_trig_connect.Enabled = True
                btn_transmit.Enabled = True

                Exit Sub
            Else
                TextBox1.Text &= "       failed: " & CStr(ComboBox32.SelectedItem) & vbCrLf
                Close_Port()
            End If
        Next i
        ' The second pass repeats the scan with the address and end character from the text boxes,
        ' for a remote already set to use them.
        set_start_end()

        For i = 0 To 7

            ComboBox32.SelectedIndex = i
            TextBox1.Text &= "trying: " & CStr(ComboBox32.SelectedItem) & " with address and end character"
            Try
                Open_Port()
            Catch ex As Exception
                MessageBox.Show("Unable to open comm port")
                Exit Sub
            End Try

            Btn_trig_connect.Enabled = False
            btn_transmit.Enabled = False
            TX_S_Mes1()
            InStream = ""
            If Pause(2) = True Then

                Pause(1)
                Close_Port()
                TextBox1.Text &= "Successfully found  @ : " & CStr(ComboBox32.SelectedItem) & vbCrLf
                Refresh()

                Btn_trig_connect.Enabled = True
                btn_transmit.Enabled = True

                Exit Sub
            Else
                TextBox1.Text &= "       failed: " & CStr(ComboBox32.SelectedItem) & vbCrLf
                Close_Port()

            End If
        Next i

        ' Reached only when all sixteen tries got no reply. The connect buttons are then
        ' re-enabled, so the user can retry by hand.
        TextBox1.Text &= vbCrLf & "Failed to detect a remote display on this PORT at all baud raes with and without the specified address and end characters.  Please ensure the remote is poroperly wired for bi-directional communication, or try Defaulting the remote dispaly and try 1200 baud with no address and no end character."

        Btn_trig_connect.Enabled = True
        btn_transmit.Enabled = True

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

        Try
            ' The file is opened through its shell association. Any failure, such as a missing
            ' file or no viewer, is swallowed, so the click then does nothing.
            System.Diagnostics.Process.Start("LorveVia Help File.pdf")

        Catch ex As Exception
        End Try


    End Sub

    Private Sub PrintScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintScreen.Click

        Dim name As String = "C:\Users\Sample User\Documents\Saved files\MMS\tab1.bmp"

        ' The one-second pump lets the menu close and the form repaint before its pixels are
        ' copied. The result of Pause is ignored here.
        Pause(1)
        Try
            Using bm As Bitmap = GetFormImage()
                ' Using disposes the bitmap even when Save throws. Any exception, not only a
                ' missing folder, shows the same message, and the beep sounds either way.
                bm.Save(name)
            End Using
        Catch ex As Exception
            MsgBox("file not found")
        Finally
            Beep()
        End Try

    End Sub


    Private Sub Txt_Min_Val_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Min_Val.KeyPress
        ' Only digits, backspace and '.' are accepted from the keyboard.
        If (Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > Asc("9")) Then
            ' Keys outside '0' to '9' are marked handled, so they never reach the box. Backspace
            ' and '.' are then let through again. Several dots may be typed, and pasted text isn't
            ' filtered here.
            e.Handled = True
        End If
        If (e.KeyChar = ControlChars.Back) Then e.Handled = False
        If (e.KeyChar = "."c) Then e.Handled = False

    End Sub

    ''' <summary>
    ''' Same filter as Txt_Min_Val. The value is later read by TX_Options, where '.' is turned into
    ''' '0'.
    ''' </summary>
    Private Sub Txt_Max_Val_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_max_val.KeyPress
        If (Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > Asc("9")) Then
            e.Handled = True
        End If
        If (e.KeyChar = ControlChars.Back) Then e.Handled = False
        If (e.KeyChar = "."c) Then e.Handled = False

    End Sub

#Region "Transmit"

    Private Sub TX_S_Mes1()
        ' The frame holds only the address, the command and slot '0' before the end character. The
        ' tagged text "<ESC>" goes through convert_from_ASCII with the rest of the frame.
        InStream = address
        DataStream = address & "VALVINOR<ESC>0" & endchar
        DataStream = convert_from_ASCII(DataStream)
        Try
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            ' The label is updated only after Output returns, so a failed write leaves the
            ' previous frame on show.
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one fixed-layout settings frame. Every one-character field is offset by 32, so index
    ''' 0 becomes a space. For example, ComboBox50 index 3 becomes Chr(35), '#'. A combo with no
    ''' selection (-1) gives Chr(31), and indices above 95 go past 127, which Encoding.ASCII writes
    ''' as '?'.
    ''' </summary>
    Private Sub TX_Options()
        Dim newEnd As String = " "
        Dim newAddress As String = " "
        Dim option1 As String = " "
        Dim option2 As String = " "

        If TextBox10.Text <> "" Then
            ' Only the first character of the converted text is used, shifted by 32. For example,
            ' a converted value starting with Chr(13) is sent as Chr(45), '-'. An empty box sends
            ' the default space.
            newEnd = Chr(Asc(convert_from_ASCII(TextBox10.Text)) + 32)
            newEnd = newEnd.Substring(0, 1)
        End If
        If TextBox12.Text <> "" Then
            newAddress = Chr(Asc(convert_from_ASCII(TextBox12.Text)) + 32)
            newAddress = newAddress.Substring(0, 1)
        End If
        If TextBox6.Text <> "" Then
            option1 = Chr(Asc(convert_from_ASCII(TextBox6.Text)) + 32)
            option1 = option1.Substring(0, 1)
        End If
        If TextBox7.Text <> "" Then
            option2 = Chr(Asc(convert_from_ASCII(TextBox7.Text)) + 32)
            option2 = option2.Substring(0, 1)
        End If

        InStream = address
        ' Unlike the other senders, this frame uses Chr(27) directly and is not passed through
        ' convert_from_ASCII. The monitor texts and other fields therefore go out exactly as
        ' typed.
        DataStream = address & "VALVINOR" & Chr(27) & ",  " &
            Chr(ComboBox50.SelectedIndex + 32) &
            newEnd &
            newAddress &
            Chr(ComboBox54.SelectedIndex + 32) &
            Chr(ComboBox55.SelectedIndex + 32) &
            Chr(ComboBox56.SelectedIndex + 32) &
            Chr(ComboBox38.SelectedIndex + 32) &
            Chr(ComboBox57.SelectedIndex + 32) &
            Chr(ComboBox58.SelectedIndex + 32) &
            Chr(ComboBox59.SelectedIndex + 32) &
            Chr(ComboBox60.SelectedIndex + 32) &
            Chr(ComboBox33.SelectedIndex + 32) &
            Chr(ComboBox36.SelectedIndex + 32) &
            option1 &
            option2 &
            Chr(ComboBox52.SelectedIndex + 32) &
            Chr(ComboBox42.SelectedIndex + 32) &
            Chr(ComboBox43.SelectedIndex + 32) &
            "                     "
        ' The dot is replaced by '0' before Val, so "12.5" becomes 1205 and is sent as "00001205".
        ' Val stops at the first character that isn't part of a number, and a value longer than
        ' eight digits is not cut.
        DataStream &= Format(Val(Replace(Txt_Min_Val.Text, ".", "0")), "00000000").PadLeft(8)
        DataStream &= Format(Val(Replace(Txt_max_val.Text, ".", "0")), "00000000").PadLeft(8)
        ' The monitor texts are padded with '~' to eight characters. Longer text is sent whole, so
        ' later fields shift.
        DataStream &= Txt_Mon1.Text.PadRight(8, "~"c)
        DataStream &= Txt_Mon2.Text.PadRight(8, "~"c)
        DataStream &= endchar
        Try
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes1()
        InStream = address
        ' Substring(0, 1) throws on empty combo text. That happens inside the Try, so nothing is
        ' sent and the write error message is shown. Triggered slots 1 to 8 use '8' through '?', the
        ' characters that follow the stored slots' '0' to '7'.
        Try
            ' The frame is the address, the command and slot, the first letter of ComboBox10's
            ' text, and the first letter of ComboBox2's item, then the message and endchar. For
            ' example, "A…", "3…" and "HELLO" give "VALVINOR<ESC>8A3HELLO". CStr of no selection
            ' gives an empty string, which also throws at Substring.
            DataStream = address & "VALVINOR<ESC>8" & ComboBox10.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox2.SelectedItem).Substring(0, 1) & TxtMessage1.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes2()
        InStream = address
        Try
            ' Slot '9', with the same layout as TX_R_Mes1, built from ComboBox11, ComboBox3 and
            ' TxtMessage2.
            DataStream = address & "VALVINOR<ESC>9" & ComboBox11.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox3.SelectedItem).Substring(0, 1) & TxtMessage2.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes3()
        InStream = address
        Try
            ' Slot ':', built from ComboBox12, ComboBox4 and TxtMessage3.
            DataStream = address & "VALVINOR<ESC>:" & ComboBox12.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox4.SelectedItem).Substring(0, 1) & TxtMessage3.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes4()
        InStream = address
        Try
            ' Slot ';', built from ComboBox13, ComboBox5 and TxtMessage4.
            DataStream = address & "VALVINOR<ESC>;" & ComboBox13.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox5.SelectedItem).Substring(0, 1) & TxtMessage4.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes5()
        InStream = address
        Try
            ' Slot '<'. The character follows the tag directly, so "<ESC><" passes through
            ' convert_from_ASCII with the rest of the frame. Fields come from ComboBox14,
            ' ComboBox6 and TxtMessage5.
            DataStream = address & "VALVINOR<ESC><" & ComboBox14.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox6.SelectedItem).Substring(0, 1) & TxtMessage5.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes6()
        InStream = address
        Try
            ' Slot '=', built from ComboBox15, ComboBox7 and TxtMessage6.
            DataStream = address & "VALVINOR<ESC>=" & ComboBox15.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox7.SelectedItem).Substring(0, 1) & TxtMessage6.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes7()
        InStream = address
        Try
            ' Slot '>', built from ComboBox16, ComboBox8 and TxtMessage7.
            DataStream = address & "VALVINOR<ESC>>" & ComboBox16.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox8.SelectedItem).Substring(0, 1) & TxtMessage7.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_R_Mes8()
        InStream = address
        Try
            ' Slot '?', the last triggered slot, built from ComboBox17, ComboBox9 and TxtMessage8.
            DataStream = address & "VALVINOR<ESC>?" & ComboBox17.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox9.SelectedItem).Substring(0, 1) & TxtMessage8.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_S_Mes2()
        InStream = address
        Try
            ' Stored slots '1' to '6' carry the same two one-letter fields and text as the
            ' triggered ones. Here they are ComboBox18, ComboBox25 and TxtMessage10.
            DataStream = address & "VALVINOR<ESC>1" & ComboBox18.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox25.SelectedItem).Substring(0, 1) & TxtMessage10.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_S_Mes3()
        InStream = address
        Try
            ' Slot '2', built from ComboBox19, ComboBox26 and TxtMessage11.
            DataStream = address & "VALVINOR<ESC>2" & ComboBox19.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox26.SelectedItem).Substring(0, 1) & TxtMessage11.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_S_Mes4()
        InStream = address
        Try
            ' Slot '3', built from ComboBox20, ComboBox27 and TxtMessage12.
            DataStream = address & "VALVINOR<ESC>3" & ComboBox20.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox27.SelectedItem).Substring(0, 1) & TxtMessage12.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_S_Mes5()
        InStream = address
        Try
            ' Slot '4', built from ComboBox21, ComboBox28 and TxtMessage13.
            DataStream = address & "VALVINOR<ESC>4" & ComboBox21.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox28.SelectedItem).Substring(0, 1) & TxtMessage13.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_S_Mes6()
        InStream = address
        Try
            ' Slot '5', built from ComboBox22, ComboBox29 and TxtMessage14.
            DataStream = address & "VALVINOR<ESC>5" & ComboBox22.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox29.SelectedItem).Substring(0, 1) & TxtMessage14.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

    Private Sub TX_S_Mes7()
        InStream = address
        Try
            ' Slot '6', built from ComboBox23, ComboBox30 and TxtMessage15. An empty combo aborts
            ' the send through the catch below.
            DataStream = address & "VALVINOR<ESC>6" & ComboBox23.Text.Substring(0, 1)
            DataStream = DataStream & CStr(ComboBox30.SelectedItem).Substring(0, 1) & TxtMessage15.Text & endchar
            DataStream = convert_from_ASCII(DataStream)
            If DataStream <> "" Then _rs232.Output(Encoding.ASCII.GetBytes(DataStream))
            Label68.Text = convert_to_ASCII(DataStream)
        Catch ex As Exception
            MessageBox.Show("Unable to write to comm port")
        End Try
    End Sub

#End Region
End Class
