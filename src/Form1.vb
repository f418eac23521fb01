' Sets up the main form when it loads. It creates two serial port objects, probes COM1 to COM32
' and lists the ports that answer in two port lists, then restores the control values from
' ComSettings.ini. The file is read one line per control in a fixed sequence, so a value's
' position in the file is its only key. If any read, conversion or selection fails, the load drops
' to a block of built-in defaults. Two text boxes and one combo box are then filled from other
' controls rather than from the file.
Imports System.Windows.Forms
Imports System.Io.Ports
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtMessage2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox21 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox23 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox24 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox26 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox27 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox28 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox29 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox22 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox34 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox35 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox25 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox30 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox31 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtMessage11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage16 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage21 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage20 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox60 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox59 As System.Windows.Forms.ComboBox

#Region "Global variables"

    Private WithEvents _rs232 As DBComm.RS232
    Private WithEvents _rs232_2 As DBComm.RS232

    ''' <summary>
    ''' Reads the next line from the already-open file FileNumber and uses it as the list position.
    ''' If that position is rejected, it retries with the same number when it is positive, or with 1
    ''' otherwise. For example, "-3" retries as 1, but "9" on a five-item list fails twice and the
    ''' second exception leaves this method. A line that is not numeric fails in CInt before the Try
    ''' and is never retried.
    ''' </summary>
    Private Sub ComboBoxLineInput(ByVal ComboBoxCtrl As System.Windows.Forms.ComboBox, ByVal FileNumber As Integer)

        Dim LineNumber As Integer = CInt(LineInput(FileNumber))
        Try
            ComboBoxCtrl.SelectedIndex = LineNumber
        Catch ex As Exception
            ComboBoxCtrl.SelectedIndex = CInt(IIf(LineNumber > 0, LineNumber, 1))
        End Try

    End Sub
    Dim new_data As Boolean
    ''' <summary>
    ''' Holds 32 entries, from 0 to 31; entry i holds the probe result for COM(i+1).
    ''' </summary>
    Dim Comm(31) As Boolean
    Dim _port As Integer
    Dim _baud As DBComm.RS232.BaudRates
    Dim _data As DBComm.RS232.DataSizes
    Dim _parity As DBComm.RS232.Parities
    Dim last_event As DBComm.CommEvents
    Dim verified As Boolean

    ''' <summary>
    ''' Windows GDI call that copies a rectangle of pixels from one device context to another; it
    ''' returns False on failure.
    ''' </summary>
    Private Declare Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    ''' <summary>
    ''' Raster operation code that tells BitBlt to copy the source pixels unchanged.
    ''' </summary>
    Private Const SRCCOPY As Integer = &HCC0020

#End Region

    ''' <summary>
    ''' Runs in this order: form setup, port objects, port probe, port lists, and finally settings
    ''' restore. The restore has to come after the lists are filled, because the saved port indexes
    ''' select from those lists.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "LorveVia"

        Me.StartPosition = FormStartPosition.CenterScreen

        ' Both port objects are declared WithEvents, so their event handlers only start receiving
        ' events once these instances are assigned.
        _rs232 = New DBComm.RS232
        _rs232_2 = New DBComm.RS232

        new_data = False
        ' Timer1 is switched off here, and nothing in this method switches it back on.
        Timer1.Enabled = False

        ' Maps array slot i to port number i+1, so i = 0 probes COM1 and i = 31 probes COM32.
        For i As Integer = 0 To 31
            Comm(i) = IsPortAvailable(i + 1)
        Next i

        ' Both lists are cleared first, so each probed port appears only once.
        ComboBox1.Items.Clear()
        ComboBox34.Items.Clear()
        'fill comm combo box with available ports
        For i As Integer = 0 To 31
            ' Only available ports are added, so a list position is not a port number. If only
            ' COM3 and COM5 respond, index 0 is COM3 and index 1 is COM5. A saved index therefore
            ' selects a different port, or fails, when the set of ports changes between runs.
            If Comm(i) Then
                ComboBox1.Items.Add("COM" & CStr(i + 1))
                ComboBox34.Items.Add("COM" & CStr(i + 1))
            End If
        Next


        Try
            ' The relative path resolves against the current working directory. File number 1
            ' serves every LineInput call below, up to the FileClose in Finally.
            FileOpen(1, "ComSettings.ini", OpenMode.Input)
            ' Any failure from here on, such as a missing file, a line past the end, text that is
            ' not a number, or an index out of range, jumps to the Catch. Controls that were set
            ' before the failure keep their file values unless the Catch overwrites them.
            ComboBox1.SelectedIndex = CInt(LineInput(1))
            'Select message display combo box
            ComboBox2.SelectedIndex = CInt(LineInput(1))
            ComboBox3.SelectedIndex = CInt(LineInput(1))
            ComboBox4.SelectedIndex = CInt(LineInput(1))
            ComboBox5.SelectedIndex = CInt(LineInput(1))
            ComboBox6.SelectedIndex = CInt(LineInput(1))
            ComboBox7.SelectedIndex = CInt(LineInput(1))
            ComboBox8.SelectedIndex = CInt(LineInput(1))
            ComboBox9.SelectedIndex = CInt(LineInput(1))
            ComboBox10.SelectedIndex = CInt(LineInput(1))
            ComboBox11.SelectedIndex = CInt(LineInput(1))
            ComboBox12.SelectedIndex = CInt(LineInput(1))
            ComboBox13.SelectedIndex = CInt(LineInput(1))
            ComboBox14.SelectedIndex = CInt(LineInput(1))
            ComboBox15.SelectedIndex = CInt(LineInput(1))
            ComboBox16.SelectedIndex = CInt(LineInput(1))
            ComboBox17.SelectedIndex = CInt(LineInput(1))
            ComboBox18.SelectedIndex = CInt(LineInput(1))
            ComboBox19.SelectedIndex = CInt(LineInput(1))
            ComboBox20.SelectedIndex = CInt(LineInput(1))
            ComboBox21.SelectedIndex = CInt(LineInput(1))
            ComboBox22.SelectedIndex = CInt(LineInput(1))
            ComboBox23.SelectedIndex = CInt(LineInput(1))
            ComboBox24.SelectedIndex = CInt(LineInput(1))
            ComboBox25.SelectedIndex = CInt(LineInput(1))
            ComboBox26.SelectedIndex = CInt(LineInput(1))
            ComboBox27.SelectedIndex = CInt(LineInput(1))
            ComboBox28.SelectedIndex = CInt(LineInput(1))
            ComboBox29.SelectedIndex = CInt(LineInput(1))
            ComboBox30.SelectedIndex = CInt(LineInput(1))
            ComboBox31.SelectedIndex = CInt(LineInput(1))
            ComboBox34.SelectedIndex = CInt(LineInput(1))
            ComboBox35.SelectedIndex = CInt(LineInput(1))
            ' The read order is not numeric. ComboBox38 comes before ComboBox44 to 50, ComboBox33
            ' to 41 come later, and ComboBox42 and 43 come near the end. Any change to this list
            ' must keep the file's line order.
            ComboBox38.SelectedIndex = CInt(LineInput(1))

            ComboBox44.SelectedIndex = CInt(LineInput(1))
            ComboBox45.SelectedIndex = CInt(LineInput(1))
            ComboBox46.SelectedIndex = CInt(LineInput(1))
            ComboBox47.SelectedIndex = CInt(LineInput(1))
            ComboBox48.SelectedIndex = CInt(LineInput(1))
            ComboBox49.SelectedIndex = CInt(LineInput(1))
            ComboBox50.SelectedIndex = CInt(LineInput(1))
            ' These two lines are taken as raw text with no conversion, so any content is
            ' accepted.
            TextBox10.Text = LineInput(1)
            TextBox12.Text = LineInput(1)
            ComboBox54.SelectedIndex = CInt(LineInput(1))
            ComboBox55.SelectedIndex = CInt(LineInput(1))
            ComboBox56.SelectedIndex = CInt(LineInput(1))
            ComboBox57.SelectedIndex = CInt(LineInput(1))
            ComboBox58.SelectedIndex = CInt(LineInput(1))
            ComboBox59.SelectedIndex = CInt(LineInput(1))
            ComboBox60.SelectedIndex = CInt(LineInput(1))
            ComboBox33.SelectedIndex = CInt(LineInput(1))
            ComboBox36.SelectedIndex = CInt(LineInput(1))
            ComboBox37.SelectedIndex = CInt(LineInput(1))
            ComboBox39.SelectedIndex = CInt(LineInput(1))
            ComboBox40.SelectedIndex = CInt(LineInput(1))
            ComboBox41.SelectedIndex = CInt(LineInput(1))

            TxtMessage1.Text = LineInput(1)
            TxtMessage2.Text = LineInput(1)
            TxtMessage3.Text = LineInput(1)
            TxtMessage4.Text = LineInput(1)
            TxtMessage5.Text = LineInput(1)
            TxtMessage6.Text = LineInput(1)
            TxtMessage7.Text = LineInput(1)
            TxtMessage8.Text = LineInput(1)

            ' Message lines resume at TxtMessage10; TxtMessage9 is never read from the file and is
            ' only filled in the defaults.
            TxtMessage10.Text = LineInput(1)
            TxtMessage11.Text = LineInput(1)
            TxtMessage12.Text = LineInput(1)
            TxtMessage13.Text = LineInput(1)
            TxtMessage14.Text = LineInput(1)
            TxtMessage15.Text = LineInput(1)
            TxtMessage16.Text = LineInput(1)
            TxtMessage17.Text = LineInput(1)
            TxtMessage18.Text = LineInput(1)
            TxtMessage19.Text = LineInput(1)
            TxtMessage20.Text = LineInput(1)
            TxtMessage21.Text = LineInput(1)
            TextBox4.Text = LineInput(1)
            TextBox5.Text = LineInput(1)

            Txt_Min_Val.Text = LineInput(1)
            Txt_max_val.Text = LineInput(1)
            Txt_Mon1.Text = LineInput(1)
            Txt_Mon2.Text = LineInput(1)
            ' CBool accepts "True" or "False" or a number, where 0 gives False. Any other text
            ' throws and sends the load to the defaults.
            CheckBox9.Checked = CBool(LineInput(1))
            CheckBox21.Checked = CBool(LineInput(1))
            CheckBox22.Checked = CBool(LineInput(1))
            CheckBox23.Checked = CBool(LineInput(1))
            CheckBox24.Checked = CBool(LineInput(1))
            ' The three radio buttons are set in sequence. If they share a parent and more than
            ' one line says True, checking a later one clears an earlier one.
            RadioButton1.Checked = CBool(LineInput(1))
            RadioButton2.Checked = CBool(LineInput(1))
            RadioButton3.Checked = CBool(LineInput(1))
            TextBox6.Text = LineInput(1)
            TextBox7.Text = LineInput(1)
            ComboBox52.SelectedIndex = CInt(LineInput(1))

            ComboBox42.SelectedIndex = CInt(LineInput(1))
            ComboBox43.SelectedIndex = CInt(LineInput(1))
            ' These three copies are derived rather than read. They come after the reads, so their
            ' sources already hold the loaded values.
            ComboBox32.SelectedIndex = ComboBox50.SelectedIndex
            TextBox2.Text = TextBox12.Text
            TextBox3.Text = TextBox10.Text

        Catch ex As Exception
            'set default values
            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
            ComboBox2.SelectedIndex = 0
            ComboBox3.SelectedIndex = 0
            ComboBox4.SelectedIndex = 0
            ComboBox5.SelectedIndex = 0
            ComboBox6.SelectedIndex = 0
            ComboBox7.SelectedIndex = 0
            ComboBox8.SelectedIndex = 0
            ComboBox9.SelectedIndex = 0
            ComboBox10.SelectedIndex = 0
            ComboBox11.SelectedIndex = 0
            ComboBox12.SelectedIndex = 0
            ComboBox13.SelectedIndex = 0
            ComboBox14.SelectedIndex = 0
            ComboBox15.SelectedIndex = 0
            ComboBox16.SelectedIndex = 0
            ComboBox17.SelectedIndex = 0
            ComboBox18.SelectedIndex = 0
            ComboBox19.SelectedIndex = 0
            ComboBox20.SelectedIndex = 0
            ComboBox21.SelectedIndex = 0
            ComboBox22.SelectedIndex = 0
            ComboBox23.SelectedIndex = 0
            ComboBox24.SelectedIndex = 0
            ComboBox25.SelectedIndex = 0
            ComboBox26.SelectedIndex = 0
            ComboBox27.SelectedIndex = 0
            ComboBox28.SelectedIndex = 0
            ComboBox29.SelectedIndex = 0
            ComboBox30.SelectedIndex = 0
            ComboBox31.SelectedIndex = 0
            If ComboBox34.Items.Count > 0 Then ComboBox34.SelectedIndex = 0
            ' ComboBox35 defaults to its third entry, while the others default to the first.
            ComboBox35.SelectedIndex = 2
            ComboBox38.SelectedIndex = 0
            ComboBox44.SelectedIndex = 0
            ComboBox45.SelectedIndex = 0
            ComboBox46.SelectedIndex = 0
            ComboBox47.SelectedIndex = 0
            ComboBox48.SelectedIndex = 0
            ComboBox49.SelectedIndex = 0
            ComboBox50.SelectedIndex = 0
            TextBox10.Text = ""

            ComboBox52.SelectedIndex = 0
            TextBox12.Text = ""
            ComboBox54.SelectedIndex = 0
            ComboBox55.SelectedIndex = 0
            ComboBox56.SelectedIndex = 0
            ComboBox57.SelectedIndex = 0
            ComboBox58.SelectedIndex = 0
            ComboBox59.SelectedIndex = 0
            ComboBox60.SelectedIndex = 0
            ComboBox33.SelectedIndex = 0
            ComboBox36.SelectedIndex = 0
            ComboBox37.SelectedIndex = 0
            ComboBox39.SelectedIndex = 0
            ComboBox40.SelectedIndex = 0
            ComboBox41.SelectedIndex = 0
            ComboBox42.SelectedIndex = 0
            ComboBox43.SelectedIndex = 0
            ComboBox2.SelectedIndex = 0
            TextBox2.Text = ""
            TextBox3.Text = ""
            TxtMessage1.Text = "Welcome!"
            TxtMessage2.Text = ""
            TxtMessage3.Text = ""
            TxtMessage4.Text = ""
            TxtMessage5.Text = ""
            TxtMessage6.Text = ""
            TxtMessage7.Text = ""
            TxtMessage8.Text = ""
            ' This is the only place in this method that sets TxtMessage9.
            TxtMessage9.Text = "This Switch setting will cylce through all Rotating Messages"
            TxtMessage10.Text = "Pull Forward"
            TxtMessage11.Text = "Come Inside"
            TxtMessage12.Text = "Welcome"
            TxtMessage13.Text = "Closed"
            TxtMessage14.Text = "Enter Scale"
            TxtMessage15.Text = "  OPEN  "
            TxtMessage16.Text = ""
            TxtMessage17.Text = "No Data"
            TxtMessage18.Text = "  Under "
            TxtMessage19.Text = "  Over  "
            ' The angle-bracket names are stored as literal text, not as control characters.
            TxtMessage20.Text = "<STX>   0.00 lg<CR><LF>"
            TxtMessage21.Text = "Match Received"
            TextBox4.Text = "IN MOTION"
            TextBox5.Text = "Switch to pounds"
            Txt_Min_Val.Text = "00000000"
            Txt_max_val.Text = "00100000"
            Txt_Mon1.Text = "M"
            Txt_Mon2.Text = "kg"
            ' TextBox6, TextBox7 and ComboBox32 have no defaults here. After a partial read they
            ' keep whatever the file or the designer gave them.
            CheckBox9.Checked = False
            CheckBox21.Checked = False
            CheckBox22.Checked = False
            CheckBox23.Checked = False
            CheckBox24.Checked = False
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            ' With no settings file, RadioButton3 is the checked option.
            RadioButton3.Checked = True

        Finally
            ' Runs on both the success path and the defaults path, releasing file number 1 for
            ' later use.
            FileClose(1)
        End Try
        ' Requests keyboard focus on ComboBox2 once loading has finished.
        ComboBox2.Focus()
    End Sub



End Class
