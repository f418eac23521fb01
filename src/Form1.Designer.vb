<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox58 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox38 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox57 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox56 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox55 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox52 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox54 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox50 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ComboBox32 As System.Windows.Forms.ComboBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox20 As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Btn_Trig_disconnect As System.Windows.Forms.Button
    Friend WithEvents Btn_trig_connect As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CheckBox21 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox23 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox24 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Btn_Auto_Detect As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Txt_Min_Val As System.Windows.Forms.TextBox
    Friend WithEvents Txt_max_val As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents ComboBox33 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox36 As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Txt_Mon1 As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Mon2 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents TabRotatingM As System.Windows.Forms.TabPage
    Friend WithEvents TabOPSettings As System.Windows.Forms.TabPage
    Friend WithEvents TabSwitchM As System.Windows.Forms.TabPage
    Friend WithEvents TabConSet As System.Windows.Forms.TabPage
    Friend WithEvents TabTrig As System.Windows.Forms.TabPage
    Friend WithEvents TabOPOut As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox41 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox40 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox39 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox37 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox26 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox25 As System.Windows.Forms.CheckBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents ComboBox45 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox46 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox47 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtMessage18 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage17 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMessage19 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox48 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox49 As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents CheckBox18 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox17 As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents ComboBox44 As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents PrintScreen As System.Windows.Forms.MenuItem
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox42 As System.Windows.Forms.ComboBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents ComboBox43 As System.Windows.Forms.ComboBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents btn_transmit As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem

    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Btn_Auto_Detect = New System.Windows.Forms.Button
        Me.Btn_Trig_disconnect = New System.Windows.Forms.Button
        Me.Btn_trig_connect = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.btn_transmit = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.CheckBox16 = New System.Windows.Forms.CheckBox
        Me.CheckBox17 = New System.Windows.Forms.CheckBox
        Me.CheckBox18 = New System.Windows.Forms.CheckBox
        Me.CheckBox19 = New System.Windows.Forms.CheckBox
        Me.CheckBox20 = New System.Windows.Forms.CheckBox
        Me.CheckBox21 = New System.Windows.Forms.CheckBox
        Me.CheckBox22 = New System.Windows.Forms.CheckBox
        Me.CheckBox23 = New System.Windows.Forms.CheckBox
        Me.CheckBox24 = New System.Windows.Forms.CheckBox
        Me.CheckBox25 = New System.Windows.Forms.CheckBox
        Me.CheckBox26 = New System.Windows.Forms.CheckBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.ComboBox9 = New System.Windows.Forms.ComboBox
        Me.ComboBox10 = New System.Windows.Forms.ComboBox
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.ComboBox12 = New System.Windows.Forms.ComboBox
        Me.ComboBox13 = New System.Windows.Forms.ComboBox
        Me.ComboBox14 = New System.Windows.Forms.ComboBox
        Me.ComboBox15 = New System.Windows.Forms.ComboBox
        Me.ComboBox16 = New System.Windows.Forms.ComboBox
        Me.ComboBox17 = New System.Windows.Forms.ComboBox
        Me.ComboBox18 = New System.Windows.Forms.ComboBox
        Me.ComboBox19 = New System.Windows.Forms.ComboBox
        Me.ComboBox20 = New System.Windows.Forms.ComboBox
        Me.ComboBox21 = New System.Windows.Forms.ComboBox
        Me.ComboBox22 = New System.Windows.Forms.ComboBox
        Me.ComboBox23 = New System.Windows.Forms.ComboBox
        Me.ComboBox24 = New System.Windows.Forms.ComboBox
        Me.ComboBox25 = New System.Windows.Forms.ComboBox
        Me.ComboBox26 = New System.Windows.Forms.ComboBox
        Me.ComboBox27 = New System.Windows.Forms.ComboBox
        Me.ComboBox28 = New System.Windows.Forms.ComboBox
        Me.ComboBox29 = New System.Windows.Forms.ComboBox
        Me.ComboBox30 = New System.Windows.Forms.ComboBox
        Me.ComboBox31 = New System.Windows.Forms.ComboBox
        Me.ComboBox32 = New System.Windows.Forms.ComboBox
        Me.ComboBox33 = New System.Windows.Forms.ComboBox
        Me.ComboBox34 = New System.Windows.Forms.ComboBox
        Me.ComboBox35 = New System.Windows.Forms.ComboBox
        Me.ComboBox36 = New System.Windows.Forms.ComboBox
        Me.ComboBox37 = New System.Windows.Forms.ComboBox
        Me.ComboBox38 = New System.Windows.Forms.ComboBox
        Me.ComboBox39 = New System.Windows.Forms.ComboBox
        Me.ComboBox40 = New System.Windows.Forms.ComboBox
        Me.ComboBox41 = New System.Windows.Forms.ComboBox
        Me.ComboBox42 = New System.Windows.Forms.ComboBox
        Me.ComboBox43 = New System.Windows.Forms.ComboBox
        Me.ComboBox44 = New System.Windows.Forms.ComboBox
        Me.ComboBox45 = New System.Windows.Forms.ComboBox
        Me.ComboBox46 = New System.Windows.Forms.ComboBox
        Me.ComboBox47 = New System.Windows.Forms.ComboBox
        Me.ComboBox48 = New System.Windows.Forms.ComboBox
        Me.ComboBox49 = New System.Windows.Forms.ComboBox
        Me.ComboBox50 = New System.Windows.Forms.ComboBox
        Me.ComboBox52 = New System.Windows.Forms.ComboBox
        Me.ComboBox54 = New System.Windows.Forms.ComboBox
        Me.ComboBox55 = New System.Windows.Forms.ComboBox
        Me.ComboBox56 = New System.Windows.Forms.ComboBox
        Me.ComboBox57 = New System.Windows.Forms.ComboBox
        Me.ComboBox58 = New System.Windows.Forms.ComboBox
        Me.ComboBox59 = New System.Windows.Forms.ComboBox
        Me.ComboBox60 = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.TabConSet = New System.Windows.Forms.TabPage
        Me.TabOPOut = New System.Windows.Forms.TabPage
        Me.TabOPSettings = New System.Windows.Forms.TabPage
        Me.TabRotatingM = New System.Windows.Forms.TabPage
        Me.TabSwitchM = New System.Windows.Forms.TabPage
        Me.TabTrig = New System.Windows.Forms.TabPage
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.TxtMessage1 = New System.Windows.Forms.TextBox
        Me.TxtMessage2 = New System.Windows.Forms.TextBox
        Me.TxtMessage3 = New System.Windows.Forms.TextBox
        Me.TxtMessage4 = New System.Windows.Forms.TextBox
        Me.TxtMessage5 = New System.Windows.Forms.TextBox
        Me.TxtMessage6 = New System.Windows.Forms.TextBox
        Me.TxtMessage7 = New System.Windows.Forms.TextBox
        Me.TxtMessage8 = New System.Windows.Forms.TextBox
        Me.TxtMessage9 = New System.Windows.Forms.TextBox
        Me.TxtMessage10 = New System.Windows.Forms.TextBox
        Me.TxtMessage11 = New System.Windows.Forms.TextBox
        Me.TxtMessage12 = New System.Windows.Forms.TextBox
        Me.TxtMessage13 = New System.Windows.Forms.TextBox
        Me.TxtMessage14 = New System.Windows.Forms.TextBox
        Me.TxtMessage15 = New System.Windows.Forms.TextBox
        Me.TxtMessage16 = New System.Windows.Forms.TextBox
        Me.TxtMessage17 = New System.Windows.Forms.TextBox
        Me.TxtMessage18 = New System.Windows.Forms.TextBox
        Me.TxtMessage19 = New System.Windows.Forms.TextBox
        Me.TxtMessage20 = New System.Windows.Forms.TextBox
        Me.TxtMessage21 = New System.Windows.Forms.TextBox
        Me.Txt_Min_Val = New System.Windows.Forms.TextBox
        Me.Txt_Mon1 = New System.Windows.Forms.TextBox
        Me.Txt_Mon2 = New System.Windows.Forms.TextBox
        Me.Txt_max_val = New System.Windows.Forms.TextBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuFile = New System.Windows.Forms.MenuItem("File")
        Me.PrintScreen = New System.Windows.Forms.MenuItem("Print Screen")
        Me.MenuExit = New System.Windows.Forms.MenuItem("Exit")
        Me.MenuHelp = New System.Windows.Forms.MenuItem("Help")
        Me.MenuItem8 = New System.Windows.Forms.MenuItem("Help")
        Me.SuspendLayout()
        '
        'TabConSet
        '
        Me.TabConSet.Text = "Connection"
        Field(Me.TabConSet, 10, 12, Me.Label1, "Port", Me.ComboBox1)
        Field(Me.TabConSet, 10, 42, Me.Label2, "Baud rate", Me.ComboBox32)
        Field(Me.TabConSet, 10, 72, Me.Label3, "Address", Me.TextBox2)
        Field(Me.TabConSet, 10, 102, Me.Label31, "End character", Me.TextBox3)
        Place(Me.TabConSet, 270, 12, 110, Me.btn_transmit, "Transmit")
        Place(Me.TabConSet, 270, 42, 110, Me.Btn_Auto_Detect, "Auto Detect")
        Place(Me.TabConSet, 270, 72, 110, Me.Button2, "Clear")
        Field(Me.TabConSet, 10, 135, Me.Label33, "Last frame sent", Me.Label68, 590)
        Me.TextBox1.Multiline = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Height = 250
        Place(Me.TabConSet, 10, 165, 720, Me.TextBox1)
        '
        'TabSwitchM
        '
        Me.TabSwitchM.Text = "Switch Messages"
        MessageHeader(Me.TabSwitchM, Me.Label41, Me.Label42, Me.Label43, Me.Label44)
        Place(Me.TabSwitchM, 10, 43, 110, Me.Label48, "Switch 1")
        Me.TxtMessage9.ReadOnly = True
        Me.TxtMessage9.Text = "This Switch setting will cylce through all Rotating Messages"
        Place(Me.TabSwitchM, 250, 40, 450, Me.TxtMessage9)
        MessageRow(Me.TabSwitchM, 68, "Switch 2", Me.CheckBox10, Me.ComboBox18, Me.ComboBox25, Me.TxtMessage10)
        MessageRow(Me.TabSwitchM, 96, "Switch 3", Me.CheckBox11, Me.ComboBox19, Me.ComboBox26, Me.TxtMessage11)
        MessageRow(Me.TabSwitchM, 124, "Switch 4", Me.CheckBox12, Me.ComboBox20, Me.ComboBox27, Me.TxtMessage12)
        MessageRow(Me.TabSwitchM, 152, "Switch 5", Me.CheckBox13, Me.ComboBox21, Me.ComboBox28, Me.TxtMessage13)
        MessageRow(Me.TabSwitchM, 180, "Switch 6", Me.CheckBox14, Me.ComboBox22, Me.ComboBox29, Me.TxtMessage14)
        MessageRow(Me.TabSwitchM, 208, "Switch 7", Me.CheckBox15, Me.ComboBox23, Me.ComboBox30, Me.TxtMessage15)
        MessageRow(Me.TabSwitchM, 236, "Switch 8", Me.CheckBox16, Me.ComboBox24, Me.ComboBox31, Me.TxtMessage16)
        '
        'TabRotatingM
        '
        Me.TabRotatingM.Text = "Rotating Messages"
        MessageHeader(Me.TabRotatingM, Me.Label49, Me.Label50, Me.Label51, Me.Label52)
        MessageRow(Me.TabRotatingM, 40, "Rotating 1", Me.CheckBox1, Me.ComboBox10, Me.ComboBox2, Me.TxtMessage1)
        MessageRow(Me.TabRotatingM, 68, "Rotating 2", Me.CheckBox2, Me.ComboBox11, Me.ComboBox3, Me.TxtMessage2)
        MessageRow(Me.TabRotatingM, 96, "Rotating 3", Me.CheckBox3, Me.ComboBox12, Me.ComboBox4, Me.TxtMessage3)
        MessageRow(Me.TabRotatingM, 124, "Rotating 4", Me.CheckBox4, Me.ComboBox13, Me.ComboBox5, Me.TxtMessage4)
        MessageRow(Me.TabRotatingM, 152, "Rotating 5", Me.CheckBox5, Me.ComboBox14, Me.ComboBox6, Me.TxtMessage5)
        MessageRow(Me.TabRotatingM, 180, "Rotating 6", Me.CheckBox6, Me.ComboBox15, Me.ComboBox7, Me.TxtMessage6)
        MessageRow(Me.TabRotatingM, 208, "Rotating 7", Me.CheckBox7, Me.ComboBox16, Me.ComboBox8, Me.TxtMessage7)
        MessageRow(Me.TabRotatingM, 236, "Rotating 8", Me.CheckBox8, Me.ComboBox17, Me.ComboBox9, Me.TxtMessage8)
        '
        'TabOPOut
        '
        Me.TabOPOut.Text = "Output Messages"
        MessageHeader(Me.TabOPOut, Me.Label53, Me.Label54, Me.Label55, Me.Label56)
        MessageRow(Me.TabOPOut, 40, "No data", Me.CheckBox17, Me.ComboBox44, Me.ComboBox47, Me.TxtMessage17)
        MessageRow(Me.TabOPOut, 68, "Under", Me.CheckBox18, Me.ComboBox45, Me.ComboBox48, Me.TxtMessage18)
        MessageRow(Me.TabOPOut, 96, "Over", Me.CheckBox19, Me.ComboBox46, Me.ComboBox49, Me.TxtMessage19)
        MessageRow(Me.TabOPOut, 124, "Monitor 1", Me.CheckBox25, Me.ComboBox37, Me.ComboBox40, Me.TextBox4)
        MessageRow(Me.TabOPOut, 152, "Monitor 2", Me.CheckBox26, Me.ComboBox39, Me.ComboBox41, Me.TextBox5)
        '
        'TabOPSettings
        '
        Me.TabOPSettings.Text = "Options"
        Field(Me.TabOPSettings, 10, 12, Me.Label57, "New baud rate", Me.ComboBox50)
        Field(Me.TabOPSettings, 10, 40, Me.Label58, "New address", Me.TextBox12)
        Field(Me.TabOPSettings, 10, 68, Me.Label59, "New end character", Me.TextBox10)
        Field(Me.TabOPSettings, 10, 96, Me.Label60, "Minimum value", Me.Txt_Min_Val)
        Field(Me.TabOPSettings, 10, 124, Me.Label61, "Maximum value", Me.Txt_max_val)
        Field(Me.TabOPSettings, 10, 152, Me.Label62, "Monitor 1 unit", Me.Txt_Mon1)
        Field(Me.TabOPSettings, 10, 180, Me.Label63, "Monitor 2 unit", Me.Txt_Mon2)
        Field(Me.TabOPSettings, 10, 208, Me.Label64, "Time spaces", Me.ComboBox38)
        Field(Me.TabOPSettings, 255, 12, Me.Label65, "Option 1", Me.ComboBox54)
        Field(Me.TabOPSettings, 255, 40, Me.Label66, "Option 2", Me.ComboBox55)
        Field(Me.TabOPSettings, 255, 68, Me.Label67, "Option 3", Me.ComboBox56)
        Field(Me.TabOPSettings, 255, 96, Me.Label69, "Option 4", Me.ComboBox57)
        Field(Me.TabOPSettings, 255, 124, Me.Label70, "Option 5", Me.ComboBox58)
        Field(Me.TabOPSettings, 255, 152, Me.Label71, "Option 6", Me.ComboBox59)
        Field(Me.TabOPSettings, 255, 180, Me.Label72, "Option 7", Me.ComboBox60)
        Field(Me.TabOPSettings, 255, 208, Me.Label73, "Option 8", Me.ComboBox33)
        Field(Me.TabOPSettings, 500, 12, Me.Label74, "Option 9", Me.ComboBox36)
        Field(Me.TabOPSettings, 500, 40, Me.Label75, "Option 10", Me.TextBox6)
        Field(Me.TabOPSettings, 500, 68, Me.Label76, "Option 11", Me.TextBox7)
        Field(Me.TabOPSettings, 500, 96, Me.Label77, "Option 12", Me.ComboBox52)
        Field(Me.TabOPSettings, 500, 124, Me.Label78, "Option 13", Me.ComboBox42)
        Field(Me.TabOPSettings, 500, 152, Me.Label79, "Option 14", Me.ComboBox43)
        Place(Me.TabOPSettings, 10, 245, 200, Me.CheckBox20, "Options answered")
        '
        'TabTrig
        '
        Me.TabTrig.Text = "Trigger"
        Field(Me.TabTrig, 10, 12, Me.Label80, "Port", Me.ComboBox34)
        Field(Me.TabTrig, 10, 42, Me.Label81, "Baud rate", Me.ComboBox35)
        Field(Me.TabTrig, 10, 72, Me.Label82, "Trigger text", Me.TxtMessage20, 300)
        Field(Me.TabTrig, 10, 102, Me.Label83, "Last received", Me.Label27, 300)
        Place(Me.TabTrig, 450, 100, 75, Me.Button1, "Learn")
        Place(Me.TabTrig, 10, 132, 240, Me.CheckBox9, "Forward data")
        Place(Me.TabTrig, 10, 158, 240, Me.CheckBox21, "Address before data")
        Place(Me.TabTrig, 10, 184, 240, Me.CheckBox22, "End character after data")
        Place(Me.TabTrig, 260, 158, 240, Me.CheckBox23, "Address before trigger answer")
        Place(Me.TabTrig, 260, 184, 240, Me.CheckBox24, "End character after trigger answer")
        Me.GroupBox5.Height = 105
        Place(Me.TabTrig, 10, 214, 240, Me.GroupBox5, "Trigger answer")
        Place(Me.GroupBox5, 10, 20, 220, Me.RadioButton1, "Current time")
        Place(Me.GroupBox5, 10, 46, 220, Me.RadioButton2, "Custom message")
        Place(Me.GroupBox5, 10, 72, 220, Me.RadioButton3, "Last received")
        Field(Me.TabTrig, 260, 220, Me.Label84, "Custom message", Me.TxtMessage21, 300)
        Place(Me.TabTrig, 10, 330, 110, Me.Btn_trig_connect, "Connect")
        Place(Me.TabTrig, 130, 330, 110, Me.Btn_Trig_disconnect, "Disconnect")
        '
        'Lists: the message and option lists send their entry's first character or its index + 32.
        '
        Dim codes() As Object = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        For Each list As System.Windows.Forms.ComboBox In New System.Windows.Forms.ComboBox() {
                Me.ComboBox2, Me.ComboBox3, Me.ComboBox4, Me.ComboBox5, Me.ComboBox6, Me.ComboBox7, Me.ComboBox8,
                Me.ComboBox9, Me.ComboBox10, Me.ComboBox11, Me.ComboBox12, Me.ComboBox13, Me.ComboBox14, Me.ComboBox15,
                Me.ComboBox16, Me.ComboBox17, Me.ComboBox18, Me.ComboBox19, Me.ComboBox20, Me.ComboBox21, Me.ComboBox22,
                Me.ComboBox23, Me.ComboBox24, Me.ComboBox25, Me.ComboBox26, Me.ComboBox27, Me.ComboBox28, Me.ComboBox29,
                Me.ComboBox30, Me.ComboBox31, Me.ComboBox37, Me.ComboBox39, Me.ComboBox40, Me.ComboBox41, Me.ComboBox44,
                Me.ComboBox45, Me.ComboBox46, Me.ComboBox47, Me.ComboBox48, Me.ComboBox49, Me.ComboBox54, Me.ComboBox55,
                Me.ComboBox56, Me.ComboBox57, Me.ComboBox58, Me.ComboBox59, Me.ComboBox60, Me.ComboBox33, Me.ComboBox36,
                Me.ComboBox52, Me.ComboBox42, Me.ComboBox43}
            list.Items.AddRange(codes)
        Next
        Dim bauds() As Object = {"Default", "300", "600", "1200", "2400", "4800", "9600", "19200"}
        Me.ComboBox32.Items.AddRange(bauds)
        Me.ComboBox50.Items.AddRange(bauds)
        Me.ComboBox35.Items.AddRange(bauds.Skip(1).ToArray())
        Me.ComboBox38.Items.AddRange(New Object() {"0", "1", "2 spaces", "4 spaces"})
        '
        'Timer1
        '
        Me.Timer1.Interval = 100
        '
        'MainMenu1
        '
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.PrintScreen, Me.MenuExit})
        Me.MenuHelp.MenuItems.Add(Me.MenuItem8)
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuHelp})
        '
        'Form1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.TabConSet, Me.TabSwitchM, Me.TabRotatingM, Me.TabOPOut, Me.TabOPSettings, Me.TabTrig})
        Me.ClientSize = New System.Drawing.Size(750, 460)
        Me.Controls.Add(Me.TabControl1)
        Me.Menu = Me.MainMenu1
        Me.Text = "LorveVia"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Puts a control on its page at x, y with the given width; a text, where given, becomes its
    ''' caption. Every list is a drop-down list.
    ''' </summary>
    Private Sub Place(ByVal page As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal ctrl As System.Windows.Forms.Control, Optional ByVal text As String = Nothing)
        ctrl.Location = New System.Drawing.Point(x, y)
        ctrl.Width = width
        If text IsNot Nothing Then ctrl.Text = text
        If TypeOf ctrl Is System.Windows.Forms.ComboBox Then
            CType(ctrl, System.Windows.Forms.ComboBox).DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        End If
        page.Controls.Add(ctrl)
    End Sub

    ''' <summary>
    ''' A caption with its control to the right of it.
    ''' </summary>
    Private Sub Field(ByVal page As System.Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal caption As System.Windows.Forms.Label, ByVal text As String, ByVal ctrl As System.Windows.Forms.Control, Optional ByVal width As Integer = 100)
        Place(page, x, y + 3, 115, caption, text)
        Place(page, x + 120, y, width, ctrl)
    End Sub

    ''' <summary>
    ''' The captions above the message rows, in the rows' columns.
    ''' </summary>
    Private Sub MessageHeader(ByVal page As System.Windows.Forms.Control, ByVal answered As System.Windows.Forms.Label, ByVal code1 As System.Windows.Forms.Label, ByVal code2 As System.Windows.Forms.Label, ByVal message As System.Windows.Forms.Label)
        code1.Text = "Code 1"
        code2.Text = "Code 2"
        message.Text = "Message"
        MessageRow(page, 10, "Answered", answered, code1, code2, message)
    End Sub

    ''' <summary>
    ''' One message row: the box ticked when the display answers it, its two code lists and its
    ''' text.
    ''' </summary>
    Private Sub MessageRow(ByVal page As System.Windows.Forms.Control, ByVal y As Integer, ByVal name As String, ByVal answered As System.Windows.Forms.Control, ByVal code1 As System.Windows.Forms.Control, ByVal code2 As System.Windows.Forms.Control, ByVal message As System.Windows.Forms.Control)
        Place(page, 10, y, 110, answered, name)
        Place(page, 130, y, 50, code1)
        Place(page, 190, y, 50, code2)
        Place(page, 250, y, 450, message)
    End Sub
End Class
