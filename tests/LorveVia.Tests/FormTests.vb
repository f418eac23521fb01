''' <summary>
''' One test a job, through Form1 as the program creates it, then the rules the jobs rest on.
''' </summary>
Public Class FormTests

    ''' <summary>
    ''' The ESC control character, the one convert_from_ASCII puts in place of the &lt;ESC&gt;
    ''' token. Every frame asserted below has "VALVINOR" then this character, after any address.
    ''' </summary>
    Private Const Esc As Char = ChrW(27)

    <Fact>
    Public Sub Start_FillsBothPortListsAndTakesTheDefaults_AndWithNoPortTheJobsSayTheyCannotOpenIt()
        ' The first session has devices on COM1 and COM3 only, so each port list must hold exactly
        ' those two. The second has no device at all, so the list is empty and each job has no
        ' port to open.
        Using s As New Session
            s.Device(1) : s.Device(3)
            Dim f As Form1 = s.Open()
            Assert.Equal(New Object() {"COM1", "COM3"}, f.ComboBox1.Items.Cast(Of Object)())
            Assert.Equal(New Object() {"COM1", "COM3"}, f.ComboBox34.Items.Cast(Of Object)())
            Assert.Equal(0, f.ComboBox34.SelectedIndex)
            Assert.Equal("1200", f.ComboBox35.Text)
            Assert.Equal("Welcome!", f.TxtMessage1.Text)
            Assert.Equal("00100000", f.Txt_max_val.Text)
            Assert.True(f.RadioButton3.Checked)
        End Using
        Using s As New Session
            Dim f As Form1 = s.Open()
            Assert.Empty(f.ComboBox1.Items)
            Assert.Equal("Welcome!", f.TxtMessage1.Text)
            ' Messages is read after this call, so the three expected are those left by the
            ' transmit, auto detect and trigger connect attempts.
            s.DismissMessages()
            f.btn_transmit.PerformClick()
            f.Btn_Auto_Detect.PerformClick()
            f.TabControl1.SelectedTab = f.TabTrig
            f.Btn_trig_connect.PerformClick()
            Assert.Equal(3, s.Messages)
            ' After a failed open the job buttons and CheckBox9 are enabled again, so a failure
            ' does not leave the form locked.
            Assert.True(f.Btn_trig_connect.Enabled AndAlso f.btn_transmit.Enabled AndAlso f.Btn_Auto_Detect.Enabled)
            Assert.True(f.CheckBox9.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Exit_SavesTheSettingsThatTheNextStartRestores_AndABadLineGivesTheDefaults()
        Using s As New Session
            s.Device(1) : s.Device(2)
            Dim f As Form1 = s.Open()
            ' ComboBox50 and TextBox12 hold new settings. After the restart their values come back
            ' in the current-setting controls ComboBox32 and TextBox2.
            f.ComboBox34.SelectedIndex = 1
            f.ComboBox50.SelectedIndex = 3
            f.TextBox12.Text = "A"
            f.TxtMessage21.Text = "Hi"
            f.CheckBox22.Checked = True
            f.RadioButton2.Checked = True
            f.ComboBox43.SelectedIndex = 4
            f.MenuExit.PerformClick()
            Assert.True(f.IsDisposed)

            f = s.Open()
            Assert.Equal(1, f.ComboBox34.SelectedIndex)
            Assert.Equal(3, f.ComboBox32.SelectedIndex)
            Assert.Equal("A", f.TextBox2.Text)
            Assert.Equal("Hi", f.TxtMessage21.Text)
            Assert.True(f.CheckBox22.Checked)
            Assert.True(f.RadioButton2.Checked)
            Assert.Equal(4, f.ComboBox43.SelectedIndex)
            Assert.Equal("This Switch setting will cylce through all Rotating Messages", f.TxtMessage9.Text)
            f.Close()

            Dim lines() As String = File.ReadAllLines("ComSettings.ini")
            ' Spoiling the sixth line is enough to make the next start take the defaults for every
            ' checked value, including those stored on other lines.
            lines(5) = "x"
            File.WriteAllLines("ComSettings.ini", lines)
            f = s.Open()
            Assert.Equal(0, f.ComboBox34.SelectedIndex)
            Assert.Equal("Match Received", f.TxtMessage21.Text)
            Assert.True(f.RadioButton3.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Transmit_SendsEveryFrame_TicksEachAnswer_ThenTakesTheNewSettings()
        Using s As New Session
            s.Device(1)
            Dim f As Form1 = s.Open()
            f.ComboBox10.SelectedIndex = 3
            f.ComboBox2.SelectedIndex = 5
            f.TxtMessage1.Text = "Hi"
            f.ComboBox50.SelectedIndex = 6
            f.TextBox12.Text = "A"
            f.TextBox10.Text = "<CR>"
            f.Txt_Min_Val.Text = "12.5"
            f.btn_transmit.PerformClick()

            ' Holds the frames the COM1 device received, in order. There are 22 in all. In the
            ' options frame each value is offset by 32: baud index 6 gives 38 ('&'), CR 13 gives
            ' 45 ('-') and "A" 65 gives 97 ('a'). Min 12.5, padded to eight characters with its
            ' point sent as '0', becomes 00001205, followed by the default max 00100000.
            Dim frames() As String = s.Frames(1).ToArray()
            Assert.Equal(22, frames.Length)
            Assert.Equal("VALVINOR" & Esc & "0" & vbLf, frames(0))
            Assert.Equal("VALVINOR" & Esc & "835Hi" & vbLf, frames(11))
            ' Options: new baud index 6 + 32, new end CR + 32, new address "A" + 32, ...
            Assert.StartsWith("VALVINOR" & Esc & ",  &-a", frames(21))
            ' ... then min and max ('.' sent as '0') and the monitor texts padded with '~'.
            Assert.EndsWith("0000120500100000M~~~~~~~kg~~~~~~" & vbLf, frames(21))
            ' Each verify box is ticked as its frame is answered. The box text is passed so a
            ' failure names the frame.
            For Each box As CheckBox In {f.CheckBox1, f.CheckBox2, f.CheckBox3, f.CheckBox4, f.CheckBox5, f.CheckBox6,
                    f.CheckBox7, f.CheckBox8, f.CheckBox10, f.CheckBox11, f.CheckBox12, f.CheckBox13, f.CheckBox14,
                    f.CheckBox15, f.CheckBox16, f.CheckBox17, f.CheckBox18, f.CheckBox19, f.CheckBox20, f.CheckBox25, f.CheckBox26}
                Assert.True(box.Checked, box.Text)
            Next
            ' A successful run copies the new address, end and baud settings into the current
            ' ones, so later jobs use them.
            Assert.Equal(6, f.ComboBox32.SelectedIndex)
            Assert.Equal("A", f.TextBox2.Text)
            Assert.Equal("<CR>", f.TextBox3.Text)
            Assert.True(f.btn_transmit.Enabled)
        End Using
        ' With an address each answer follows the seeded address; a frame whose list has no
        ' pick is reported, not sent, and the run goes on.
        Using s As New Session
            s.Device(1, "A")
            Dim f As Form1 = s.Open()
            f.TextBox2.Text = "A"
            ' Clearing these two picks leaves two frames unsent: 20 of the 22 arrive, two messages
            ' are shown, and only CheckBox1 and CheckBox16 stay unticked.
            f.ComboBox10.SelectedIndex = -1
            f.ComboBox31.SelectedIndex = -1
            s.DismissMessages()
            f.btn_transmit.PerformClick()
            Assert.Equal(20, s.Frames(1).Count)
            Assert.Equal(2, s.Messages)
            Assert.False(f.CheckBox1.Checked Or f.CheckBox16.Checked)
            ' This device answers only frames that begin with "A", so these ticks show each frame
            ' went out after the address.
            Assert.True(f.CheckBox2.Checked And f.CheckBox15.Checked And f.CheckBox20.Checked)
            Assert.True(f.btn_transmit.Enabled And f.ComboBox1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AutoDetect_FindsTheRateBare_OrWithTheAddressAndEndCharacter()
        Using s As New Session
            s.Device(1)
            Dim f As Form1 = s.Open()
            ' The bare try at the default rate is answered at once, so the current baud list is
            ' set to index 0.
            f.Btn_Auto_Detect.PerformClick()
            Assert.EndsWith("Successfully found  @ : Default" & vbCrLf, f.TextBox1.Text)
            Assert.Equal(0, f.ComboBox32.SelectedIndex)
        End Using
        Using s As New Session
            ' This device ends frames only at CR, so none of the bare tries is answered. The log
            ' walks through each rate up to 19200 before retrying with the address and end
            ' character.
            s.Device(1, "A", "<CR>")
            Dim f As Form1 = s.Open()
            f.TextBox2.Text = "A"
            f.TextBox3.Text = "<CR>"
            f.Btn_Auto_Detect.PerformClick()
            Assert.Contains("failed: 19200" & vbCrLf & "trying: Default with address and end character", f.TextBox1.Text)
            Assert.EndsWith("Successfully found  @ : Default" & vbCrLf, f.TextBox1.Text)
            ' Single also proves that the bare tries left no whole frame on the device.
            Assert.Equal("AVALVINOR" & Esc & "0" & vbCr, s.Frames(1).Single())
        End Using
    End Sub

    <Fact>
    Public Sub Clear_EmptiesTheLogAndTheVerifyBoxes_ButNotTheSavedOnes()
        Using s As New Session
            s.Device(1)
            Dim f As Form1 = s.Open()
            f.TextBox1.Text = "VERIFIED STREAM"
            f.CheckBox1.Checked = True
            f.CheckBox20.Checked = True
            f.CheckBox9.Checked = True
            ' Button2 clears the log and the verify boxes but leaves CheckBox9 as it was.
            f.Button2.PerformClick()
            Assert.Equal("", f.TextBox1.Text)
            Assert.False(f.CheckBox1.Checked)
            Assert.False(f.CheckBox20.Checked)
            Assert.True(f.CheckBox9.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Trigger_ForwardsData_AnswersTheTrigger_AndDisconnects()
        Using s As New Session
            s.Device(1, "", "<CR>")
            Dim source As Display.Device = s.Device(2)
            Dim f As Form1 = s.Open()
            f.CheckBox9.Checked = True
            f.CheckBox21.Checked = True
            f.CheckBox22.Checked = True
            f.CheckBox24.Checked = True
            f.TextBox12.Text = "A"
            f.TextBox10.Text = "<CR>"
            f.TxtMessage20.Text = "<STX>T"
            f.TxtMessage21.Text = "Match"
            f.RadioButton2.Checked = True
            ' COM1 is the display, ending frames at CR, and COM2 is the data source.
            s.ConnectTrigger()

            ' Data from the source is forwarded with address "A" in front and CR after it. Label27
            ' shows what was received.
            Assert.Equal("A12.5 kg" & vbCr, s.SendAndWait(source, "12.5 kg", 1, 1))
            Assert.Equal("12.5 kg", f.Label27.Text)
            ' The source text equals TxtMessage20, so it is taken as the trigger and answered with
            ' TxtMessage21.
            Assert.Equal("Match" & vbCr, s.SendAndWait(source, "<STX>T", 1, 2))
            ' With "last received" the trigger is answered with nothing: the next frame is data.
            f.RadioButton3.Checked = True
            source.Send("<STX>T")
            ' The condition is never true, so this only pumps messages for half a second. That
            ' lets the trigger be handled before "x" is sent.
            Session.PumpUntil(Function() False, 0.5)
            Assert.Equal("Ax" & vbCr, s.SendAndWait(source, "x", 1, 3))

            ' Disconnecting re-enables the same controls a failed open does, and stops Timer1.
            f.Btn_Trig_disconnect.PerformClick()
            Assert.True(f.Btn_trig_connect.Enabled AndAlso f.btn_transmit.Enabled AndAlso f.Btn_Auto_Detect.Enabled)
            Assert.True(f.CheckBox9.Enabled)
            Assert.False(f.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Trigger_WithNoAddressOrEnd_FallsBackToALineFeed_AndAnswersThePaddedTime()
        Using s As New Session
            s.Device(1)
            Dim source As Display.Device = s.Device(2)
            Dim f As Form1 = s.Open()
            f.CheckBox9.Checked = True
            f.CheckBox21.Checked = True
            f.CheckBox22.Checked = True
            f.CheckBox23.Checked = True
            f.CheckBox24.Checked = True
            f.TxtMessage20.Text = "T"
            f.RadioButton1.Checked = True
            ' With RadioButton1 and this pick, the trigger answer is the time as "h:mm tt", padded
            ' to eight characters and preceded by two spaces.
            f.ComboBox38.SelectedIndex = 2
            s.ConnectTrigger()

            Assert.Equal("x" & vbLf, s.SendAndWait(source, "x", 1, 1))
            ' The time is read before and after the send, so a minute change in between still
            ' matches one of the two.
            Dim before As String = Format(Now, "h:mm tt").PadLeft(8)
            Dim answer As String = s.SendAndWait(source, "T", 1, 2)
            Assert.Contains(answer, {"  " & before & vbLf, "  " & Format(Now, "h:mm tt").PadLeft(8) & vbLf})
        End Using
    End Sub

    <Fact>
    Public Sub Learn_MakesTheLastReceivedChunkTheTriggerText()
        Using s As New Session
            s.Device(1)
            Dim source As Display.Device = s.Device(2)
            Dim f As Form1 = s.Open()
            s.ConnectTrigger()
            source.Send("<STX>W")
            ' Label27 shows the received chunk with its control characters in <NAME> form. Button1
            ' copies that text unchanged into the trigger box.
            Assert.True(Session.PumpUntil(Function() f.Label27.Text = "<STX>W"))
            f.Button1.PerformClick()
            Assert.Equal("<STX>W", f.TxtMessage20.Text)
        End Using
    End Sub

    <Fact>
    Public Sub MinAndMax_TakeOnlyDigitsBackspaceAndPoint()
        Using s As New Session
            s.Device(1)
            Dim f As Form1 = s.Open()
            ' OnKeyPress is protected, so it is called through reflection to run the boxes'
            ' KeyPress handlers as a keystroke would.
            Dim onKeyPress As Reflection.MethodInfo = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            For Each box As TextBox In {f.Txt_Min_Val, f.Txt_max_val}
                For Each key As Char In "5" & ChrW(8) & ".a"
                    Dim e As New KeyPressEventArgs(key)
                    onKeyPress.Invoke(box, {e})
                    ' '5', backspace (character 8) and '.' pass through, while 'a' is marked
                    ' handled and so dropped.
                    Assert.Equal(key = "a"c, e.Handled)
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PrintScreen_SavesTheClientArea()
        Using s As New Session
            s.Device(1)
            Dim f As Form1 = s.Open()
            ' The capture is saved as a bitmap the size of the form's client area.
            f.PrintScreen.PerformClick()
            Using image As Drawing.Image = Drawing.Image.FromFile("C:\Users\Sample User\Documents\Saved files\MMS\tab1.bmp")
                Assert.Equal(f.ClientSize, image.Size)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Log_KeepsTheNewest5000Characters()
        Using s As New Session
            s.Device(1)
            Dim f As Form1 = s.Open()
            ' This sets 3 + 4990 + 10 = 5003 characters. The box keeps the newest 5000, so only
            ' "abc" is dropped.
            f.TextBox1.Text = "abc" & New String("-"c, 4990) & "0123456789"
            Assert.Equal(New String("-"c, 4990) & "0123456789", f.TextBox1.Text)
        End Using
    End Sub

End Class
