Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Connect_button = New System.Windows.Forms.Button()
        Me.CLEAN_PROBE_BUTTON = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.ToolTip9 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TEMP_BOX = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DO_CAL_100_BOX = New System.Windows.Forms.TextBox()
        Me.DO_CAL_ZERO_BOX = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.DO_PC_BOX = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.DEPTH_BOX = New System.Windows.Forms.TextBox()
        Me.Depth_Label = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.AUX1_P3 = New System.Windows.Forms.TextBox()
        Me.AUX1_P3_Label = New System.Windows.Forms.Label()
        Me.AUX1_OUT = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.AUX1_P1 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.AUX1_P2 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.AUX7_OUT = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Cal_DO_100 = New System.Windows.Forms.Button()
        Me.Cal_DO_Zero = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PH_BOX = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PH4_CAL_BOX = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PH7_CAL_BOX = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MV_BOX = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ORP_CAL_BOX = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ORP_BOX = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PH10_CAL_BOX = New System.Windows.Forms.TextBox()
        Me.Cal_pH_7 = New System.Windows.Forms.Button()
        Me.Cal_pH_4 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Cal_ORP = New System.Windows.Forms.Button()
        Me.Cal_pH_10 = New System.Windows.Forms.Button()
        Me.PROBE_SW_BOX = New System.Windows.Forms.TextBox()
        Me.PROBE_SN_BOX = New System.Windows.Forms.TextBox()
        Me.PROBE_TYPE_BOX = New System.Windows.Forms.TextBox()
        Me.CAL_A1_P3 = New System.Windows.Forms.Button()
        Me.CAL_A1_P2 = New System.Windows.Forms.Button()
        Me.Cal_A1_P1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CAL_A2_P3 = New System.Windows.Forms.Button()
        Me.CAL_A2_P2 = New System.Windows.Forms.Button()
        Me.CAL_A2_P1 = New System.Windows.Forms.Button()
        Me.AUX2_P3 = New System.Windows.Forms.TextBox()
        Me.AUX2_P3_LABEL = New System.Windows.Forms.Label()
        Me.AUX2_OUT = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AUX2_P1 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.AUX2_P2 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.CAL_A3_P3 = New System.Windows.Forms.Button()
        Me.CAL_A3_P2 = New System.Windows.Forms.Button()
        Me.CAL_A3_P1 = New System.Windows.Forms.Button()
        Me.AUX3_P3 = New System.Windows.Forms.TextBox()
        Me.AUX3_P3_LABEL = New System.Windows.Forms.Label()
        Me.AUX3_OUT = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.AUX3_P1 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.AUX3_P2 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.CAL_A5_P3 = New System.Windows.Forms.Button()
        Me.CAL_A5_P2 = New System.Windows.Forms.Button()
        Me.CAL_A5_P1 = New System.Windows.Forms.Button()
        Me.AUX5_P3 = New System.Windows.Forms.TextBox()
        Me.AUX5_P3_LABEL = New System.Windows.Forms.Label()
        Me.AUX5_OUT = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.AUX5_P1 = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.AUX5_P2 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.CAL_A6_P3 = New System.Windows.Forms.Button()
        Me.CAL_A6_P2 = New System.Windows.Forms.Button()
        Me.CAL_A6_P1 = New System.Windows.Forms.Button()
        Me.AUX6_P3 = New System.Windows.Forms.TextBox()
        Me.AUX6_P3_LABEL = New System.Windows.Forms.Label()
        Me.AUX6_OUT = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.AUX6_P1 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.AUX6_P2 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.AUX4_P2 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.AUX4_P1 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.AUX4_OUT = New System.Windows.Forms.TextBox()
        Me.AUX4_P3_LABEL = New System.Windows.Forms.Label()
        Me.AUX4_P3 = New System.Windows.Forms.TextBox()
        Me.CAL_A4_P1 = New System.Windows.Forms.Button()
        Me.CAL_A4_P2 = New System.Windows.Forms.Button()
        Me.CAL_A4_p3 = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.DO_BOX = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.BARO_LABEL = New System.Windows.Forms.Label()
        Me.Baro_Box = New System.Windows.Forms.NumericUpDown()
        Me.Restore_DO_EC = New System.Windows.Forms.Button()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.CAL_EC_BUTTON = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.EC_CAL_BOX = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.EC_BOX = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.AUX1_P3_STD = New System.Windows.Forms.TextBox()
        Me.AUX1_P2_STD = New System.Windows.Forms.TextBox()
        Me.AUX1_P1_STD = New System.Windows.Forms.TextBox()
        Me.Restore_pH = New System.Windows.Forms.Button()
        Me.AUX2_P3_STD = New System.Windows.Forms.TextBox()
        Me.AUX2_P2_STD = New System.Windows.Forms.TextBox()
        Me.AUX2_P1_STD = New System.Windows.Forms.TextBox()
        Me.AUX3_P3_STD = New System.Windows.Forms.TextBox()
        Me.AUX3_P2_STD = New System.Windows.Forms.TextBox()
        Me.AUX3_P1_STD = New System.Windows.Forms.TextBox()
        Me.Restore_A1 = New System.Windows.Forms.Button()
        Me.Restore_A2 = New System.Windows.Forms.Button()
        Me.Restore_A3 = New System.Windows.Forms.Button()
        Me.Restore_A5 = New System.Windows.Forms.Button()
        Me.Restore_A6 = New System.Windows.Forms.Button()
        Me.Restore_A4 = New System.Windows.Forms.Button()
        Me.AUX5_P3_STD = New System.Windows.Forms.TextBox()
        Me.AUX5_P2_STD = New System.Windows.Forms.TextBox()
        Me.AUX5_P1_STD = New System.Windows.Forms.TextBox()
        Me.AUX6_P3_STD = New System.Windows.Forms.TextBox()
        Me.AUX6_P2_STD = New System.Windows.Forms.TextBox()
        Me.AUX6_P1_STD = New System.Windows.Forms.TextBox()
        Me.AUX4_P3_STD = New System.Windows.Forms.TextBox()
        Me.AUX4_P2_STD = New System.Windows.Forms.TextBox()
        Me.AUX4_P1_STD = New System.Windows.Forms.TextBox()
        Me.RAPIDCAL_BUTTON = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.EC_STD_BOX = New System.Windows.Forms.ComboBox()
        Me.AUX1_TYPE = New System.Windows.Forms.ComboBox()
        Me.AUX2_TYPE = New System.Windows.Forms.ComboBox()
        Me.AUX3_TYPE = New System.Windows.Forms.ComboBox()
        Me.AUX5_TYPE = New System.Windows.Forms.ComboBox()
        Me.AUX6_TYPE = New System.Windows.Forms.ComboBox()
        Me.AUX4_TYPE = New System.Windows.Forms.ComboBox()
        Me.SAVE_REPORT_BUTTON = New System.Windows.Forms.Button()
        Me.START_LOGGING_BUTTON = New System.Windows.Forms.Button()
        Me.EC_TEMP = New System.Windows.Forms.ComboBox()
        Me.F_TEMP_BUTTON = New System.Windows.Forms.RadioButton()
        Me.C_TEMP_BUTTON = New System.Windows.Forms.RadioButton()
        Me.F_DEPTH_BUTTON = New System.Windows.Forms.RadioButton()
        Me.M_DEPTH_BUTTON = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SSG_BOX = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.SAL_BOX = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.AUX1_CAL_VALUE_BOX = New System.Windows.Forms.NumericUpDown()
        Me.AUX2_CAL_VALUE_BOX = New System.Windows.Forms.NumericUpDown()
        Me.AUX3_CAL_VALUE_BOX = New System.Windows.Forms.NumericUpDown()
        Me.AUX5_CAL_VALUE_BOX = New System.Windows.Forms.NumericUpDown()
        Me.AUX6_CAL_VALUE_BOX = New System.Windows.Forms.NumericUpDown()
        Me.AUX4_CAL_VALUE_BOX = New System.Windows.Forms.NumericUpDown()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.STAB_BOX = New System.Windows.Forms.GroupBox()
        Me.STAB_LABEL = New System.Windows.Forms.Label()
        Me.STAB_ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.STAB_BUTTON = New System.Windows.Forms.Button()
        Me.AQUAPLUS_EC_BOX = New System.Windows.Forms.ComboBox()
        Me.EC_CAL_VALUE_BOX_V5 = New System.Windows.Forms.NumericUpDown()
        Me.ORP_CAL_VALUE_BOX = New System.Windows.Forms.ComboBox()
        Me.ORP_CAL_VALUE_Label = New System.Windows.Forms.Label()
        Me.EC_STD_BOX_V5 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cal_depth = New System.Windows.Forms.Button()
        Me.Logging_rate = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.STAB_BOX.SuspendLayout()
        CType(Me.Baro_Box, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUX1_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUX2_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUX3_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUX5_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUX6_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUX4_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EC_CAL_VALUE_BOX_V5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Logging_rate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Connect_button
        '
        Me.Connect_button.Location = New System.Drawing.Point(8, 8)
        Me.Connect_button.Name = "Connect_button"
        Me.Connect_button.Size = New System.Drawing.Size(140, 30)
        Me.Connect_button.TabIndex = 0
        Me.Connect_button.Text = "Connect to Probe"
        Me.Connect_button.UseVisualStyleBackColor = False
        '
        'CLEAN_PROBE_BUTTON
        '
        Me.CLEAN_PROBE_BUTTON.Location = New System.Drawing.Point(154, 8)
        Me.CLEAN_PROBE_BUTTON.Name = "CLEAN_PROBE_BUTTON"
        Me.CLEAN_PROBE_BUTTON.Size = New System.Drawing.Size(110, 30)
        Me.CLEAN_PROBE_BUTTON.TabIndex = 1
        Me.CLEAN_PROBE_BUTTON.Text = "Clean Probe"
        Me.CLEAN_PROBE_BUTTON.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TEMP_BOX)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.GroupBox9)
        Me.GroupBox1.Controls.Add(Me.F_TEMP_BUTTON)
        Me.GroupBox1.Controls.Add(Me.C_TEMP_BUTTON)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 144)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.Text = "Temperature and Depth"
        '
        'TEMP_BOX
        '
        Me.TEMP_BOX.Location = New System.Drawing.Point(70, 21)
        Me.TEMP_BOX.Name = "TEMP_BOX"
        Me.TEMP_BOX.ReadOnly = True
        Me.TEMP_BOX.BackColor = System.Drawing.Color.White
        Me.TEMP_BOX.Size = New System.Drawing.Size(110, 20)
        Me.TEMP_BOX.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Temp:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DO_CAL_100_BOX)
        Me.GroupBox4.Controls.Add(Me.DO_CAL_ZERO_BOX)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.DO_PC_BOX)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Cal_DO_100)
        Me.GroupBox4.Controls.Add(Me.Cal_DO_Zero)
        Me.GroupBox4.Controls.Add(Me.DO_BOX)
        Me.GroupBox4.Controls.Add(Me.Label50)
        Me.GroupBox4.Controls.Add(Me.Label49)
        Me.GroupBox4.Controls.Add(Me.BARO_LABEL)
        Me.GroupBox4.Controls.Add(Me.Baro_Box)
        Me.GroupBox4.Controls.Add(Me.Restore_DO_EC)
        Me.GroupBox4.Controls.Add(Me.Label51)
        Me.GroupBox4.Controls.Add(Me.CAL_EC_BUTTON)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.EC_CAL_BOX)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.EC_BOX)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.EC_STD_BOX)
        Me.GroupBox4.Controls.Add(Me.EC_TEMP)
        Me.GroupBox4.Controls.Add(Me.SSG_BOX)
        Me.GroupBox4.Controls.Add(Me.Label53)
        Me.GroupBox4.Controls.Add(Me.SAL_BOX)
        Me.GroupBox4.Controls.Add(Me.Label52)
        Me.GroupBox4.Controls.Add(Me.AQUAPLUS_EC_BOX)
        Me.GroupBox4.Controls.Add(Me.EC_CAL_VALUE_BOX_V5)
        Me.GroupBox4.Controls.Add(Me.EC_STD_BOX_V5)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(306, 80)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(300, 364)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.Text = "DO, EC, Salinity and Barometer"
        '
        'DO_CAL_100_BOX
        '
        Me.DO_CAL_100_BOX.Location = New System.Drawing.Point(104, 72)
        Me.DO_CAL_100_BOX.Name = "DO_CAL_100_BOX"
        Me.DO_CAL_100_BOX.ReadOnly = True
        Me.DO_CAL_100_BOX.BackColor = System.Drawing.Color.White
        Me.DO_CAL_100_BOX.Size = New System.Drawing.Size(140, 20)
        Me.DO_CAL_100_BOX.TabIndex = 0
        '
        'DO_CAL_ZERO_BOX
        '
        Me.DO_CAL_ZERO_BOX.Location = New System.Drawing.Point(104, 98)
        Me.DO_CAL_ZERO_BOX.Name = "DO_CAL_ZERO_BOX"
        Me.DO_CAL_ZERO_BOX.ReadOnly = True
        Me.DO_CAL_ZERO_BOX.BackColor = System.Drawing.Color.White
        Me.DO_CAL_ZERO_BOX.Size = New System.Drawing.Size(140, 20)
        Me.DO_CAL_ZERO_BOX.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 16)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "DO 100% Cal:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 101)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 16)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "DO Zero Cal:"
        '
        'DO_PC_BOX
        '
        Me.DO_PC_BOX.Location = New System.Drawing.Point(104, 46)
        Me.DO_PC_BOX.Name = "DO_PC_BOX"
        Me.DO_PC_BOX.ReadOnly = True
        Me.DO_PC_BOX.BackColor = System.Drawing.Color.White
        Me.DO_PC_BOX.Size = New System.Drawing.Size(100, 20)
        Me.DO_PC_BOX.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(94, 16)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "DO %Sat:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.AUX7_OUT)
        Me.GroupBox6.Controls.Add(Me.Label61)
        Me.GroupBox6.Location = New System.Drawing.Point(306, 450)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(300, 50)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.Text = "AUX7"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.DEPTH_BOX)
        Me.GroupBox9.Controls.Add(Me.Depth_Label)
        Me.GroupBox9.Controls.Add(Me.Panel1)
        Me.GroupBox9.Controls.Add(Me.cal_depth)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 50)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(278, 86)
        Me.GroupBox9.TabIndex = 2
        Me.GroupBox9.Text = "Depth"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(402, 49)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 16)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "Firmware:"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(210, 49)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 16)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Serial No:"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 49)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(70, 16)
        Me.Label26.TabIndex = 7
        Me.Label26.Text = "Probe Type:"
        '
        'DEPTH_BOX
        '
        Me.DEPTH_BOX.Location = New System.Drawing.Point(70, 21)
        Me.DEPTH_BOX.Name = "DEPTH_BOX"
        Me.DEPTH_BOX.ReadOnly = True
        Me.DEPTH_BOX.BackColor = System.Drawing.Color.White
        Me.DEPTH_BOX.Size = New System.Drawing.Size(110, 20)
        Me.DEPTH_BOX.TabIndex = 0
        '
        'Depth_Label
        '
        Me.Depth_Label.Location = New System.Drawing.Point(8, 24)
        Me.Depth_Label.Name = "Depth_Label"
        Me.Depth_Label.Size = New System.Drawing.Size(60, 16)
        Me.Depth_Label.TabIndex = 1
        Me.Depth_Label.Text = "Depth:"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.AUX1_P3)
        Me.GroupBox10.Controls.Add(Me.AUX1_P3_Label)
        Me.GroupBox10.Controls.Add(Me.AUX1_OUT)
        Me.GroupBox10.Controls.Add(Me.Label33)
        Me.GroupBox10.Controls.Add(Me.AUX1_P1)
        Me.GroupBox10.Controls.Add(Me.Label34)
        Me.GroupBox10.Controls.Add(Me.AUX1_P2)
        Me.GroupBox10.Controls.Add(Me.Label35)
        Me.GroupBox10.Controls.Add(Me.Label36)
        Me.GroupBox10.Controls.Add(Me.CAL_A1_P3)
        Me.GroupBox10.Controls.Add(Me.CAL_A1_P2)
        Me.GroupBox10.Controls.Add(Me.Cal_A1_P1)
        Me.GroupBox10.Controls.Add(Me.AUX1_P3_STD)
        Me.GroupBox10.Controls.Add(Me.AUX1_P2_STD)
        Me.GroupBox10.Controls.Add(Me.AUX1_P1_STD)
        Me.GroupBox10.Controls.Add(Me.Restore_A1)
        Me.GroupBox10.Controls.Add(Me.AUX1_TYPE)
        Me.GroupBox10.Controls.Add(Me.AUX1_CAL_VALUE_BOX)
        Me.GroupBox10.Location = New System.Drawing.Point(614, 80)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(326, 156)
        Me.GroupBox10.TabIndex = 8
        Me.GroupBox10.Text = "AUX1"
        '
        'AUX1_P3
        '
        Me.AUX1_P3.Location = New System.Drawing.Point(80, 124)
        Me.AUX1_P3.Name = "AUX1_P3"
        Me.AUX1_P3.ReadOnly = True
        Me.AUX1_P3.BackColor = System.Drawing.Color.White
        Me.AUX1_P3.Size = New System.Drawing.Size(112, 20)
        Me.AUX1_P3.TabIndex = 0
        '
        'AUX1_P3_Label
        '
        Me.AUX1_P3_Label.Location = New System.Drawing.Point(6, 127)
        Me.AUX1_P3_Label.Name = "AUX1_P3_Label"
        Me.AUX1_P3_Label.Size = New System.Drawing.Size(72, 16)
        Me.AUX1_P3_Label.TabIndex = 1
        Me.AUX1_P3_Label.Text = "Point 3 Cal:"
        '
        'AUX1_OUT
        '
        Me.AUX1_OUT.Location = New System.Drawing.Point(80, 46)
        Me.AUX1_OUT.Name = "AUX1_OUT"
        Me.AUX1_OUT.ReadOnly = True
        Me.AUX1_OUT.BackColor = System.Drawing.Color.White
        Me.AUX1_OUT.Size = New System.Drawing.Size(240, 20)
        Me.AUX1_OUT.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(6, 49)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(72, 16)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Reading:"
        '
        'AUX1_P1
        '
        Me.AUX1_P1.Location = New System.Drawing.Point(80, 72)
        Me.AUX1_P1.Name = "AUX1_P1"
        Me.AUX1_P1.ReadOnly = True
        Me.AUX1_P1.BackColor = System.Drawing.Color.White
        Me.AUX1_P1.Size = New System.Drawing.Size(112, 20)
        Me.AUX1_P1.TabIndex = 4
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(6, 75)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 16)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "Point 1 Cal:"
        '
        'AUX1_P2
        '
        Me.AUX1_P2.Location = New System.Drawing.Point(80, 98)
        Me.AUX1_P2.Name = "AUX1_P2"
        Me.AUX1_P2.ReadOnly = True
        Me.AUX1_P2.BackColor = System.Drawing.Color.White
        Me.AUX1_P2.Size = New System.Drawing.Size(112, 20)
        Me.AUX1_P2.TabIndex = 6
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(6, 101)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(72, 16)
        Me.Label35.TabIndex = 7
        Me.Label35.Text = "Point 2 Cal:"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(6, 21)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(40, 16)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "Type:"
        '
        'AUX7_OUT
        '
        Me.AUX7_OUT.Location = New System.Drawing.Point(104, 20)
        Me.AUX7_OUT.Name = "AUX7_OUT"
        Me.AUX7_OUT.ReadOnly = True
        Me.AUX7_OUT.BackColor = System.Drawing.Color.White
        Me.AUX7_OUT.Size = New System.Drawing.Size(150, 20)
        Me.AUX7_OUT.TabIndex = 0
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(8, 23)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(92, 16)
        Me.Label61.TabIndex = 1
        Me.Label61.Text = "Ammonia:"
        '
        'Cal_DO_100
        '
        Me.Cal_DO_100.Location = New System.Drawing.Point(250, 71)
        Me.Cal_DO_100.Name = "Cal_DO_100"
        Me.Cal_DO_100.Size = New System.Drawing.Size(46, 23)
        Me.Cal_DO_100.TabIndex = 6
        Me.Cal_DO_100.Text = "Cal"
        Me.Cal_DO_100.UseVisualStyleBackColor = False
        '
        'Cal_DO_Zero
        '
        Me.Cal_DO_Zero.Location = New System.Drawing.Point(250, 97)
        Me.Cal_DO_Zero.Name = "Cal_DO_Zero"
        Me.Cal_DO_Zero.Size = New System.Drawing.Size(46, 23)
        Me.Cal_DO_Zero.TabIndex = 7
        Me.Cal_DO_Zero.Text = "Cal"
        Me.Cal_DO_Zero.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "pH:"
        '
        'PH_BOX
        '
        Me.PH_BOX.Location = New System.Drawing.Point(90, 20)
        Me.PH_BOX.Name = "PH_BOX"
        Me.PH_BOX.ReadOnly = True
        Me.PH_BOX.BackColor = System.Drawing.Color.White
        Me.PH_BOX.Size = New System.Drawing.Size(100, 20)
        Me.PH_BOX.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "pH 4 Cal:"
        '
        'PH4_CAL_BOX
        '
        Me.PH4_CAL_BOX.Location = New System.Drawing.Point(90, 98)
        Me.PH4_CAL_BOX.Name = "PH4_CAL_BOX"
        Me.PH4_CAL_BOX.ReadOnly = True
        Me.PH4_CAL_BOX.BackColor = System.Drawing.Color.White
        Me.PH4_CAL_BOX.Size = New System.Drawing.Size(140, 20)
        Me.PH4_CAL_BOX.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "pH 7 Cal:"
        '
        'PH7_CAL_BOX
        '
        Me.PH7_CAL_BOX.Location = New System.Drawing.Point(90, 72)
        Me.PH7_CAL_BOX.Name = "PH7_CAL_BOX"
        Me.PH7_CAL_BOX.ReadOnly = True
        Me.PH7_CAL_BOX.BackColor = System.Drawing.Color.White
        Me.PH7_CAL_BOX.Size = New System.Drawing.Size(140, 20)
        Me.PH7_CAL_BOX.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 49)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 16)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "pH mV:"
        '
        'MV_BOX
        '
        Me.MV_BOX.Location = New System.Drawing.Point(90, 46)
        Me.MV_BOX.Name = "MV_BOX"
        Me.MV_BOX.ReadOnly = True
        Me.MV_BOX.BackColor = System.Drawing.Color.White
        Me.MV_BOX.Size = New System.Drawing.Size(100, 20)
        Me.MV_BOX.TabIndex = 7
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 179)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 16)
        Me.Label25.TabIndex = 8
        Me.Label25.Text = "ORP Cal:"
        '
        'ORP_CAL_BOX
        '
        Me.ORP_CAL_BOX.Location = New System.Drawing.Point(90, 176)
        Me.ORP_CAL_BOX.Name = "ORP_CAL_BOX"
        Me.ORP_CAL_BOX.ReadOnly = True
        Me.ORP_CAL_BOX.BackColor = System.Drawing.Color.White
        Me.ORP_CAL_BOX.Size = New System.Drawing.Size(140, 20)
        Me.ORP_CAL_BOX.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 153)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "ORP:"
        '
        'ORP_BOX
        '
        Me.ORP_BOX.Location = New System.Drawing.Point(90, 150)
        Me.ORP_BOX.Name = "ORP_BOX"
        Me.ORP_BOX.ReadOnly = True
        Me.ORP_BOX.BackColor = System.Drawing.Color.White
        Me.ORP_BOX.Size = New System.Drawing.Size(100, 20)
        Me.ORP_BOX.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 127)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "pH 10 Cal:"
        '
        'PH10_CAL_BOX
        '
        Me.PH10_CAL_BOX.Location = New System.Drawing.Point(90, 124)
        Me.PH10_CAL_BOX.Name = "PH10_CAL_BOX"
        Me.PH10_CAL_BOX.ReadOnly = True
        Me.PH10_CAL_BOX.BackColor = System.Drawing.Color.White
        Me.PH10_CAL_BOX.Size = New System.Drawing.Size(140, 20)
        Me.PH10_CAL_BOX.TabIndex = 13
        '
        'Cal_pH_7
        '
        Me.Cal_pH_7.Location = New System.Drawing.Point(236, 71)
        Me.Cal_pH_7.Name = "Cal_pH_7"
        Me.Cal_pH_7.Size = New System.Drawing.Size(46, 23)
        Me.Cal_pH_7.TabIndex = 14
        Me.Cal_pH_7.Text = "Cal"
        Me.Cal_pH_7.UseVisualStyleBackColor = False
        '
        'Cal_pH_4
        '
        Me.Cal_pH_4.Location = New System.Drawing.Point(236, 97)
        Me.Cal_pH_4.Name = "Cal_pH_4"
        Me.Cal_pH_4.Size = New System.Drawing.Size(46, 23)
        Me.Cal_pH_4.TabIndex = 15
        Me.Cal_pH_4.Text = "Cal"
        Me.Cal_pH_4.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.PH_BOX)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.PH4_CAL_BOX)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.PH7_CAL_BOX)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.MV_BOX)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.ORP_CAL_BOX)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.ORP_BOX)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.PH10_CAL_BOX)
        Me.GroupBox3.Controls.Add(Me.Cal_pH_7)
        Me.GroupBox3.Controls.Add(Me.Cal_pH_4)
        Me.GroupBox3.Controls.Add(Me.Cal_ORP)
        Me.GroupBox3.Controls.Add(Me.Cal_pH_10)
        Me.GroupBox3.Controls.Add(Me.Restore_pH)
        Me.GroupBox3.Controls.Add(Me.ORP_CAL_VALUE_BOX)
        Me.GroupBox3.Controls.Add(Me.ORP_CAL_VALUE_Label)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 230)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(290, 260)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.Text = "pH and ORP"
        '
        'Cal_ORP
        '
        Me.Cal_ORP.Location = New System.Drawing.Point(236, 175)
        Me.Cal_ORP.Name = "Cal_ORP"
        Me.Cal_ORP.Size = New System.Drawing.Size(46, 23)
        Me.Cal_ORP.TabIndex = 16
        Me.Cal_ORP.Text = "Cal"
        Me.Cal_ORP.UseVisualStyleBackColor = False
        '
        'Cal_pH_10
        '
        Me.Cal_pH_10.Location = New System.Drawing.Point(236, 123)
        Me.Cal_pH_10.Name = "Cal_pH_10"
        Me.Cal_pH_10.Size = New System.Drawing.Size(46, 23)
        Me.Cal_pH_10.TabIndex = 17
        Me.Cal_pH_10.Text = "Cal"
        Me.Cal_pH_10.UseVisualStyleBackColor = False
        '
        'PROBE_SW_BOX
        '
        Me.PROBE_SW_BOX.Location = New System.Drawing.Point(464, 46)
        Me.PROBE_SW_BOX.Name = "PROBE_SW_BOX"
        Me.PROBE_SW_BOX.ReadOnly = True
        Me.PROBE_SW_BOX.BackColor = System.Drawing.Color.White
        Me.PROBE_SW_BOX.Size = New System.Drawing.Size(60, 20)
        Me.PROBE_SW_BOX.TabIndex = 10
        '
        'PROBE_SN_BOX
        '
        Me.PROBE_SN_BOX.Location = New System.Drawing.Point(272, 46)
        Me.PROBE_SN_BOX.Name = "PROBE_SN_BOX"
        Me.PROBE_SN_BOX.ReadOnly = True
        Me.PROBE_SN_BOX.BackColor = System.Drawing.Color.White
        Me.PROBE_SN_BOX.Size = New System.Drawing.Size(120, 20)
        Me.PROBE_SN_BOX.TabIndex = 11
        '
        'PROBE_TYPE_BOX
        '
        Me.PROBE_TYPE_BOX.Location = New System.Drawing.Point(80, 46)
        Me.PROBE_TYPE_BOX.Name = "PROBE_TYPE_BOX"
        Me.PROBE_TYPE_BOX.ReadOnly = True
        Me.PROBE_TYPE_BOX.BackColor = System.Drawing.Color.White
        Me.PROBE_TYPE_BOX.Size = New System.Drawing.Size(120, 20)
        Me.PROBE_TYPE_BOX.TabIndex = 12
        '
        'CAL_A1_P3
        '
        Me.CAL_A1_P3.Location = New System.Drawing.Point(286, 123)
        Me.CAL_A1_P3.Name = "CAL_A1_P3"
        Me.CAL_A1_P3.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A1_P3.TabIndex = 9
        Me.CAL_A1_P3.Text = "Cal"
        Me.CAL_A1_P3.UseVisualStyleBackColor = False
        '
        'CAL_A1_P2
        '
        Me.CAL_A1_P2.Location = New System.Drawing.Point(286, 97)
        Me.CAL_A1_P2.Name = "CAL_A1_P2"
        Me.CAL_A1_P2.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A1_P2.TabIndex = 10
        Me.CAL_A1_P2.Text = "Cal"
        Me.CAL_A1_P2.UseVisualStyleBackColor = False
        '
        'Cal_A1_P1
        '
        Me.Cal_A1_P1.Location = New System.Drawing.Point(286, 71)
        Me.Cal_A1_P1.Name = "Cal_A1_P1"
        Me.Cal_A1_P1.Size = New System.Drawing.Size(34, 23)
        Me.Cal_A1_P1.TabIndex = 11
        Me.Cal_A1_P1.Text = "Cal"
        Me.Cal_A1_P1.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CAL_A2_P3)
        Me.GroupBox2.Controls.Add(Me.CAL_A2_P2)
        Me.GroupBox2.Controls.Add(Me.CAL_A2_P1)
        Me.GroupBox2.Controls.Add(Me.AUX2_P3)
        Me.GroupBox2.Controls.Add(Me.AUX2_P3_LABEL)
        Me.GroupBox2.Controls.Add(Me.AUX2_OUT)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.AUX2_P1)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.AUX2_P2)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.AUX2_P3_STD)
        Me.GroupBox2.Controls.Add(Me.AUX2_P2_STD)
        Me.GroupBox2.Controls.Add(Me.AUX2_P1_STD)
        Me.GroupBox2.Controls.Add(Me.Restore_A2)
        Me.GroupBox2.Controls.Add(Me.AUX2_TYPE)
        Me.GroupBox2.Controls.Add(Me.AUX2_CAL_VALUE_BOX)
        Me.GroupBox2.Location = New System.Drawing.Point(946, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(326, 156)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.Text = "AUX2"
        '
        'CAL_A2_P3
        '
        Me.CAL_A2_P3.Location = New System.Drawing.Point(286, 123)
        Me.CAL_A2_P3.Name = "CAL_A2_P3"
        Me.CAL_A2_P3.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A2_P3.TabIndex = 0
        Me.CAL_A2_P3.Text = "Cal"
        Me.CAL_A2_P3.UseVisualStyleBackColor = False
        '
        'CAL_A2_P2
        '
        Me.CAL_A2_P2.Location = New System.Drawing.Point(286, 97)
        Me.CAL_A2_P2.Name = "CAL_A2_P2"
        Me.CAL_A2_P2.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A2_P2.TabIndex = 1
        Me.CAL_A2_P2.Text = "Cal"
        Me.CAL_A2_P2.UseVisualStyleBackColor = False
        '
        'CAL_A2_P1
        '
        Me.CAL_A2_P1.Location = New System.Drawing.Point(286, 71)
        Me.CAL_A2_P1.Name = "CAL_A2_P1"
        Me.CAL_A2_P1.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A2_P1.TabIndex = 2
        Me.CAL_A2_P1.Text = "Cal"
        Me.CAL_A2_P1.UseVisualStyleBackColor = False
        '
        'AUX2_P3
        '
        Me.AUX2_P3.Location = New System.Drawing.Point(80, 124)
        Me.AUX2_P3.Name = "AUX2_P3"
        Me.AUX2_P3.ReadOnly = True
        Me.AUX2_P3.BackColor = System.Drawing.Color.White
        Me.AUX2_P3.Size = New System.Drawing.Size(112, 20)
        Me.AUX2_P3.TabIndex = 3
        '
        'AUX2_P3_LABEL
        '
        Me.AUX2_P3_LABEL.Location = New System.Drawing.Point(6, 127)
        Me.AUX2_P3_LABEL.Name = "AUX2_P3_LABEL"
        Me.AUX2_P3_LABEL.Size = New System.Drawing.Size(72, 16)
        Me.AUX2_P3_LABEL.TabIndex = 4
        Me.AUX2_P3_LABEL.Text = "Point 3 Cal:"
        '
        'AUX2_OUT
        '
        Me.AUX2_OUT.Location = New System.Drawing.Point(80, 46)
        Me.AUX2_OUT.Name = "AUX2_OUT"
        Me.AUX2_OUT.ReadOnly = True
        Me.AUX2_OUT.BackColor = System.Drawing.Color.White
        Me.AUX2_OUT.Size = New System.Drawing.Size(240, 20)
        Me.AUX2_OUT.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Reading:"
        '
        'AUX2_P1
        '
        Me.AUX2_P1.Location = New System.Drawing.Point(80, 72)
        Me.AUX2_P1.Name = "AUX2_P1"
        Me.AUX2_P1.ReadOnly = True
        Me.AUX2_P1.BackColor = System.Drawing.Color.White
        Me.AUX2_P1.Size = New System.Drawing.Size(112, 20)
        Me.AUX2_P1.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(6, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Point 1 Cal:"
        '
        'AUX2_P2
        '
        Me.AUX2_P2.Location = New System.Drawing.Point(80, 98)
        Me.AUX2_P2.Name = "AUX2_P2"
        Me.AUX2_P2.ReadOnly = True
        Me.AUX2_P2.BackColor = System.Drawing.Color.White
        Me.AUX2_P2.Size = New System.Drawing.Size(112, 20)
        Me.AUX2_P2.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 101)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 16)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Point 2 Cal:"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(6, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(40, 16)
        Me.Label19.TabIndex = 11
        Me.Label19.Text = "Type:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CAL_A3_P3)
        Me.GroupBox7.Controls.Add(Me.CAL_A3_P2)
        Me.GroupBox7.Controls.Add(Me.CAL_A3_P1)
        Me.GroupBox7.Controls.Add(Me.AUX3_P3)
        Me.GroupBox7.Controls.Add(Me.AUX3_P3_LABEL)
        Me.GroupBox7.Controls.Add(Me.AUX3_OUT)
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.GroupBox7.Controls.Add(Me.AUX3_P1)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Controls.Add(Me.AUX3_P2)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.Label24)
        Me.GroupBox7.Controls.Add(Me.AUX3_P3_STD)
        Me.GroupBox7.Controls.Add(Me.AUX3_P2_STD)
        Me.GroupBox7.Controls.Add(Me.AUX3_P1_STD)
        Me.GroupBox7.Controls.Add(Me.Restore_A3)
        Me.GroupBox7.Controls.Add(Me.AUX3_TYPE)
        Me.GroupBox7.Controls.Add(Me.AUX3_CAL_VALUE_BOX)
        Me.GroupBox7.Location = New System.Drawing.Point(614, 242)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(326, 156)
        Me.GroupBox7.TabIndex = 14
        Me.GroupBox7.Text = "AUX3"
        '
        'CAL_A3_P3
        '
        Me.CAL_A3_P3.Location = New System.Drawing.Point(286, 123)
        Me.CAL_A3_P3.Name = "CAL_A3_P3"
        Me.CAL_A3_P3.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A3_P3.TabIndex = 0
        Me.CAL_A3_P3.Text = "Cal"
        Me.CAL_A3_P3.UseVisualStyleBackColor = False
        '
        'CAL_A3_P2
        '
        Me.CAL_A3_P2.Location = New System.Drawing.Point(286, 97)
        Me.CAL_A3_P2.Name = "CAL_A3_P2"
        Me.CAL_A3_P2.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A3_P2.TabIndex = 1
        Me.CAL_A3_P2.Text = "Cal"
        Me.CAL_A3_P2.UseVisualStyleBackColor = False
        '
        'CAL_A3_P1
        '
        Me.CAL_A3_P1.Location = New System.Drawing.Point(286, 71)
        Me.CAL_A3_P1.Name = "CAL_A3_P1"
        Me.CAL_A3_P1.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A3_P1.TabIndex = 2
        Me.CAL_A3_P1.Text = "Cal"
        Me.CAL_A3_P1.UseVisualStyleBackColor = False
        '
        'AUX3_P3
        '
        Me.AUX3_P3.Location = New System.Drawing.Point(80, 124)
        Me.AUX3_P3.Name = "AUX3_P3"
        Me.AUX3_P3.ReadOnly = True
        Me.AUX3_P3.BackColor = System.Drawing.Color.White
        Me.AUX3_P3.Size = New System.Drawing.Size(112, 20)
        Me.AUX3_P3.TabIndex = 3
        '
        'AUX3_P3_LABEL
        '
        Me.AUX3_P3_LABEL.Location = New System.Drawing.Point(6, 127)
        Me.AUX3_P3_LABEL.Name = "AUX3_P3_LABEL"
        Me.AUX3_P3_LABEL.Size = New System.Drawing.Size(72, 16)
        Me.AUX3_P3_LABEL.TabIndex = 4
        Me.AUX3_P3_LABEL.Text = "Point 3 Cal:"
        '
        'AUX3_OUT
        '
        Me.AUX3_OUT.Location = New System.Drawing.Point(80, 46)
        Me.AUX3_OUT.Name = "AUX3_OUT"
        Me.AUX3_OUT.ReadOnly = True
        Me.AUX3_OUT.BackColor = System.Drawing.Color.White
        Me.AUX3_OUT.Size = New System.Drawing.Size(240, 20)
        Me.AUX3_OUT.TabIndex = 5
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 49)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(72, 16)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "Reading:"
        '
        'AUX3_P1
        '
        Me.AUX3_P1.Location = New System.Drawing.Point(80, 72)
        Me.AUX3_P1.Name = "AUX3_P1"
        Me.AUX3_P1.ReadOnly = True
        Me.AUX3_P1.BackColor = System.Drawing.Color.White
        Me.AUX3_P1.Size = New System.Drawing.Size(112, 20)
        Me.AUX3_P1.TabIndex = 7
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 75)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(72, 16)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Point 1 Cal:"
        '
        'AUX3_P2
        '
        Me.AUX3_P2.Location = New System.Drawing.Point(80, 98)
        Me.AUX3_P2.Name = "AUX3_P2"
        Me.AUX3_P2.ReadOnly = True
        Me.AUX3_P2.BackColor = System.Drawing.Color.White
        Me.AUX3_P2.Size = New System.Drawing.Size(112, 20)
        Me.AUX3_P2.TabIndex = 9
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(6, 101)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 16)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "Point 2 Cal:"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 21)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 16)
        Me.Label24.TabIndex = 11
        Me.Label24.Text = "Type:"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.CAL_A5_P3)
        Me.GroupBox11.Controls.Add(Me.CAL_A5_P2)
        Me.GroupBox11.Controls.Add(Me.CAL_A5_P1)
        Me.GroupBox11.Controls.Add(Me.AUX5_P3)
        Me.GroupBox11.Controls.Add(Me.AUX5_P3_LABEL)
        Me.GroupBox11.Controls.Add(Me.AUX5_OUT)
        Me.GroupBox11.Controls.Add(Me.Label40)
        Me.GroupBox11.Controls.Add(Me.AUX5_P1)
        Me.GroupBox11.Controls.Add(Me.Label41)
        Me.GroupBox11.Controls.Add(Me.AUX5_P2)
        Me.GroupBox11.Controls.Add(Me.Label42)
        Me.GroupBox11.Controls.Add(Me.Label43)
        Me.GroupBox11.Controls.Add(Me.Restore_A5)
        Me.GroupBox11.Controls.Add(Me.AUX5_P3_STD)
        Me.GroupBox11.Controls.Add(Me.AUX5_P2_STD)
        Me.GroupBox11.Controls.Add(Me.AUX5_P1_STD)
        Me.GroupBox11.Controls.Add(Me.AUX5_TYPE)
        Me.GroupBox11.Controls.Add(Me.AUX5_CAL_VALUE_BOX)
        Me.GroupBox11.Location = New System.Drawing.Point(614, 404)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(326, 156)
        Me.GroupBox11.TabIndex = 15
        Me.GroupBox11.Text = "AUX5"
        '
        'CAL_A5_P3
        '
        Me.CAL_A5_P3.Location = New System.Drawing.Point(286, 123)
        Me.CAL_A5_P3.Name = "CAL_A5_P3"
        Me.CAL_A5_P3.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A5_P3.TabIndex = 0
        Me.CAL_A5_P3.Text = "Cal"
        Me.CAL_A5_P3.UseVisualStyleBackColor = False
        '
        'CAL_A5_P2
        '
        Me.CAL_A5_P2.Location = New System.Drawing.Point(286, 97)
        Me.CAL_A5_P2.Name = "CAL_A5_P2"
        Me.CAL_A5_P2.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A5_P2.TabIndex = 1
        Me.CAL_A5_P2.Text = "Cal"
        Me.CAL_A5_P2.UseVisualStyleBackColor = False
        '
        'CAL_A5_P1
        '
        Me.CAL_A5_P1.Location = New System.Drawing.Point(286, 71)
        Me.CAL_A5_P1.Name = "CAL_A5_P1"
        Me.CAL_A5_P1.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A5_P1.TabIndex = 2
        Me.CAL_A5_P1.Text = "Cal"
        Me.CAL_A5_P1.UseVisualStyleBackColor = False
        '
        'AUX5_P3
        '
        Me.AUX5_P3.Location = New System.Drawing.Point(80, 124)
        Me.AUX5_P3.Name = "AUX5_P3"
        Me.AUX5_P3.ReadOnly = True
        Me.AUX5_P3.BackColor = System.Drawing.Color.White
        Me.AUX5_P3.Size = New System.Drawing.Size(112, 20)
        Me.AUX5_P3.TabIndex = 3
        '
        'AUX5_P3_LABEL
        '
        Me.AUX5_P3_LABEL.Location = New System.Drawing.Point(6, 127)
        Me.AUX5_P3_LABEL.Name = "AUX5_P3_LABEL"
        Me.AUX5_P3_LABEL.Size = New System.Drawing.Size(72, 16)
        Me.AUX5_P3_LABEL.TabIndex = 4
        Me.AUX5_P3_LABEL.Text = "Point 3 Cal:"
        '
        'AUX5_OUT
        '
        Me.AUX5_OUT.Location = New System.Drawing.Point(80, 46)
        Me.AUX5_OUT.Name = "AUX5_OUT"
        Me.AUX5_OUT.ReadOnly = True
        Me.AUX5_OUT.BackColor = System.Drawing.Color.White
        Me.AUX5_OUT.Size = New System.Drawing.Size(240, 20)
        Me.AUX5_OUT.TabIndex = 5
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(6, 49)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(72, 16)
        Me.Label40.TabIndex = 6
        Me.Label40.Text = "Reading:"
        '
        'AUX5_P1
        '
        Me.AUX5_P1.Location = New System.Drawing.Point(80, 72)
        Me.AUX5_P1.Name = "AUX5_P1"
        Me.AUX5_P1.ReadOnly = True
        Me.AUX5_P1.BackColor = System.Drawing.Color.White
        Me.AUX5_P1.Size = New System.Drawing.Size(112, 20)
        Me.AUX5_P1.TabIndex = 7
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(6, 75)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(72, 16)
        Me.Label41.TabIndex = 8
        Me.Label41.Text = "Point 1 Cal:"
        '
        'AUX5_P2
        '
        Me.AUX5_P2.Location = New System.Drawing.Point(80, 98)
        Me.AUX5_P2.Name = "AUX5_P2"
        Me.AUX5_P2.ReadOnly = True
        Me.AUX5_P2.BackColor = System.Drawing.Color.White
        Me.AUX5_P2.Size = New System.Drawing.Size(112, 20)
        Me.AUX5_P2.TabIndex = 9
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(6, 101)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(72, 16)
        Me.Label42.TabIndex = 10
        Me.Label42.Text = "Point 2 Cal:"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(6, 21)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(40, 16)
        Me.Label43.TabIndex = 11
        Me.Label43.Text = "Type:"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.CAL_A6_P3)
        Me.GroupBox12.Controls.Add(Me.CAL_A6_P2)
        Me.GroupBox12.Controls.Add(Me.CAL_A6_P1)
        Me.GroupBox12.Controls.Add(Me.AUX6_P3)
        Me.GroupBox12.Controls.Add(Me.AUX6_P3_LABEL)
        Me.GroupBox12.Controls.Add(Me.AUX6_OUT)
        Me.GroupBox12.Controls.Add(Me.Label45)
        Me.GroupBox12.Controls.Add(Me.AUX6_P1)
        Me.GroupBox12.Controls.Add(Me.Label46)
        Me.GroupBox12.Controls.Add(Me.AUX6_P2)
        Me.GroupBox12.Controls.Add(Me.Label47)
        Me.GroupBox12.Controls.Add(Me.Label48)
        Me.GroupBox12.Controls.Add(Me.Restore_A6)
        Me.GroupBox12.Controls.Add(Me.AUX6_P3_STD)
        Me.GroupBox12.Controls.Add(Me.AUX6_P2_STD)
        Me.GroupBox12.Controls.Add(Me.AUX6_P1_STD)
        Me.GroupBox12.Controls.Add(Me.AUX6_TYPE)
        Me.GroupBox12.Controls.Add(Me.AUX6_CAL_VALUE_BOX)
        Me.GroupBox12.Location = New System.Drawing.Point(946, 404)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(326, 156)
        Me.GroupBox12.TabIndex = 16
        Me.GroupBox12.Text = "AUX6"
        '
        'CAL_A6_P3
        '
        Me.CAL_A6_P3.Location = New System.Drawing.Point(286, 123)
        Me.CAL_A6_P3.Name = "CAL_A6_P3"
        Me.CAL_A6_P3.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A6_P3.TabIndex = 0
        Me.CAL_A6_P3.Text = "Cal"
        Me.CAL_A6_P3.UseVisualStyleBackColor = False
        '
        'CAL_A6_P2
        '
        Me.CAL_A6_P2.Location = New System.Drawing.Point(286, 97)
        Me.CAL_A6_P2.Name = "CAL_A6_P2"
        Me.CAL_A6_P2.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A6_P2.TabIndex = 1
        Me.CAL_A6_P2.Text = "Cal"
        Me.CAL_A6_P2.UseVisualStyleBackColor = False
        '
        'CAL_A6_P1
        '
        Me.CAL_A6_P1.Location = New System.Drawing.Point(286, 71)
        Me.CAL_A6_P1.Name = "CAL_A6_P1"
        Me.CAL_A6_P1.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A6_P1.TabIndex = 2
        Me.CAL_A6_P1.Text = "Cal"
        Me.CAL_A6_P1.UseVisualStyleBackColor = False
        '
        'AUX6_P3
        '
        Me.AUX6_P3.Location = New System.Drawing.Point(80, 124)
        Me.AUX6_P3.Name = "AUX6_P3"
        Me.AUX6_P3.ReadOnly = True
        Me.AUX6_P3.BackColor = System.Drawing.Color.White
        Me.AUX6_P3.Size = New System.Drawing.Size(112, 20)
        Me.AUX6_P3.TabIndex = 3
        '
        'AUX6_P3_LABEL
        '
        Me.AUX6_P3_LABEL.Location = New System.Drawing.Point(6, 127)
        Me.AUX6_P3_LABEL.Name = "AUX6_P3_LABEL"
        Me.AUX6_P3_LABEL.Size = New System.Drawing.Size(72, 16)
        Me.AUX6_P3_LABEL.TabIndex = 4
        Me.AUX6_P3_LABEL.Text = "Point 3 Cal:"
        '
        'AUX6_OUT
        '
        Me.AUX6_OUT.Location = New System.Drawing.Point(80, 46)
        Me.AUX6_OUT.Name = "AUX6_OUT"
        Me.AUX6_OUT.ReadOnly = True
        Me.AUX6_OUT.BackColor = System.Drawing.Color.White
        Me.AUX6_OUT.Size = New System.Drawing.Size(240, 20)
        Me.AUX6_OUT.TabIndex = 5
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(6, 49)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(72, 16)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "Reading:"
        '
        'AUX6_P1
        '
        Me.AUX6_P1.Location = New System.Drawing.Point(80, 72)
        Me.AUX6_P1.Name = "AUX6_P1"
        Me.AUX6_P1.ReadOnly = True
        Me.AUX6_P1.BackColor = System.Drawing.Color.White
        Me.AUX6_P1.Size = New System.Drawing.Size(112, 20)
        Me.AUX6_P1.TabIndex = 7
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(6, 75)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(72, 16)
        Me.Label46.TabIndex = 8
        Me.Label46.Text = "Point 1 Cal:"
        '
        'AUX6_P2
        '
        Me.AUX6_P2.Location = New System.Drawing.Point(80, 98)
        Me.AUX6_P2.Name = "AUX6_P2"
        Me.AUX6_P2.ReadOnly = True
        Me.AUX6_P2.BackColor = System.Drawing.Color.White
        Me.AUX6_P2.Size = New System.Drawing.Size(112, 20)
        Me.AUX6_P2.TabIndex = 9
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(6, 101)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(72, 16)
        Me.Label47.TabIndex = 10
        Me.Label47.Text = "Point 2 Cal:"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(6, 21)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(40, 16)
        Me.Label48.TabIndex = 11
        Me.Label48.Text = "Type:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 498)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(290, 118)
        Me.PictureBox1.TabStop = False
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(6, 21)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(40, 16)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Type:"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(6, 101)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(72, 16)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "Point 2 Cal:"
        '
        'AUX4_P2
        '
        Me.AUX4_P2.Location = New System.Drawing.Point(80, 98)
        Me.AUX4_P2.Name = "AUX4_P2"
        Me.AUX4_P2.ReadOnly = True
        Me.AUX4_P2.BackColor = System.Drawing.Color.White
        Me.AUX4_P2.Size = New System.Drawing.Size(112, 20)
        Me.AUX4_P2.TabIndex = 2
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(6, 75)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 16)
        Me.Label31.TabIndex = 3
        Me.Label31.Text = "Point 1 Cal:"
        '
        'AUX4_P1
        '
        Me.AUX4_P1.Location = New System.Drawing.Point(80, 72)
        Me.AUX4_P1.Name = "AUX4_P1"
        Me.AUX4_P1.ReadOnly = True
        Me.AUX4_P1.BackColor = System.Drawing.Color.White
        Me.AUX4_P1.Size = New System.Drawing.Size(112, 20)
        Me.AUX4_P1.TabIndex = 4
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(6, 49)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(72, 16)
        Me.Label30.TabIndex = 5
        Me.Label30.Text = "Reading:"
        '
        'AUX4_OUT
        '
        Me.AUX4_OUT.Location = New System.Drawing.Point(80, 46)
        Me.AUX4_OUT.Name = "AUX4_OUT"
        Me.AUX4_OUT.ReadOnly = True
        Me.AUX4_OUT.BackColor = System.Drawing.Color.White
        Me.AUX4_OUT.Size = New System.Drawing.Size(240, 20)
        Me.AUX4_OUT.TabIndex = 6
        '
        'AUX4_P3_LABEL
        '
        Me.AUX4_P3_LABEL.Location = New System.Drawing.Point(6, 127)
        Me.AUX4_P3_LABEL.Name = "AUX4_P3_LABEL"
        Me.AUX4_P3_LABEL.Size = New System.Drawing.Size(72, 16)
        Me.AUX4_P3_LABEL.TabIndex = 7
        Me.AUX4_P3_LABEL.Text = "Point 3 Cal:"
        '
        'AUX4_P3
        '
        Me.AUX4_P3.Location = New System.Drawing.Point(80, 124)
        Me.AUX4_P3.Name = "AUX4_P3"
        Me.AUX4_P3.ReadOnly = True
        Me.AUX4_P3.BackColor = System.Drawing.Color.White
        Me.AUX4_P3.Size = New System.Drawing.Size(112, 20)
        Me.AUX4_P3.TabIndex = 8
        '
        'CAL_A4_P1
        '
        Me.CAL_A4_P1.Location = New System.Drawing.Point(286, 71)
        Me.CAL_A4_P1.Name = "CAL_A4_P1"
        Me.CAL_A4_P1.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A4_P1.TabIndex = 9
        Me.CAL_A4_P1.Text = "Cal"
        Me.CAL_A4_P1.UseVisualStyleBackColor = False
        '
        'CAL_A4_P2
        '
        Me.CAL_A4_P2.Location = New System.Drawing.Point(286, 97)
        Me.CAL_A4_P2.Name = "CAL_A4_P2"
        Me.CAL_A4_P2.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A4_P2.TabIndex = 10
        Me.CAL_A4_P2.Text = "Cal"
        Me.CAL_A4_P2.UseVisualStyleBackColor = False
        '
        'CAL_A4_p3
        '
        Me.CAL_A4_p3.Location = New System.Drawing.Point(286, 123)
        Me.CAL_A4_p3.Name = "CAL_A4_p3"
        Me.CAL_A4_p3.Size = New System.Drawing.Size(34, 23)
        Me.CAL_A4_p3.TabIndex = 11
        Me.CAL_A4_p3.Text = "Cal"
        Me.CAL_A4_p3.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label38)
        Me.GroupBox8.Controls.Add(Me.Label37)
        Me.GroupBox8.Controls.Add(Me.AUX4_P2)
        Me.GroupBox8.Controls.Add(Me.Label31)
        Me.GroupBox8.Controls.Add(Me.AUX4_P1)
        Me.GroupBox8.Controls.Add(Me.Label30)
        Me.GroupBox8.Controls.Add(Me.AUX4_OUT)
        Me.GroupBox8.Controls.Add(Me.AUX4_P3_LABEL)
        Me.GroupBox8.Controls.Add(Me.AUX4_P3)
        Me.GroupBox8.Controls.Add(Me.CAL_A4_P1)
        Me.GroupBox8.Controls.Add(Me.CAL_A4_P2)
        Me.GroupBox8.Controls.Add(Me.CAL_A4_p3)
        Me.GroupBox8.Controls.Add(Me.Restore_A4)
        Me.GroupBox8.Controls.Add(Me.AUX4_P3_STD)
        Me.GroupBox8.Controls.Add(Me.AUX4_P2_STD)
        Me.GroupBox8.Controls.Add(Me.AUX4_P1_STD)
        Me.GroupBox8.Controls.Add(Me.AUX4_TYPE)
        Me.GroupBox8.Controls.Add(Me.AUX4_CAL_VALUE_BOX)
        Me.GroupBox8.Location = New System.Drawing.Point(946, 242)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(326, 156)
        Me.GroupBox8.TabIndex = 17
        Me.GroupBox8.Text = "AUX4"
        '
        'DO_BOX
        '
        Me.DO_BOX.Location = New System.Drawing.Point(104, 20)
        Me.DO_BOX.Name = "DO_BOX"
        Me.DO_BOX.ReadOnly = True
        Me.DO_BOX.BackColor = System.Drawing.Color.White
        Me.DO_BOX.Size = New System.Drawing.Size(100, 20)
        Me.DO_BOX.TabIndex = 8
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(8, 23)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(94, 16)
        Me.Label50.TabIndex = 9
        Me.Label50.Text = "DO:"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(180, 309)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(40, 16)
        Me.Label49.TabIndex = 10
        Me.Label49.Text = "mbar"
        '
        'BARO_LABEL
        '
        Me.BARO_LABEL.Location = New System.Drawing.Point(8, 309)
        Me.BARO_LABEL.Name = "BARO_LABEL"
        Me.BARO_LABEL.Size = New System.Drawing.Size(94, 16)
        Me.BARO_LABEL.TabIndex = 11
        Me.BARO_LABEL.Text = "Set Current Baro:"
        '
        'Baro_Box
        '
        Me.Baro_Box.Location = New System.Drawing.Point(104, 306)
        Me.Baro_Box.Maximum = New Decimal(New Integer() {1060, 0, 0, 0})
        Me.Baro_Box.Minimum = New Decimal(New Integer() {650, 0, 0, 0})
        Me.Baro_Box.Name = "Baro_Box"
        Me.Baro_Box.Size = New System.Drawing.Size(70, 20)
        Me.Baro_Box.TabIndex = 12
        Me.Baro_Box.Value = New Decimal(New Integer() {1013, 0, 0, 0})
        '
        'Restore_DO_EC
        '
        Me.Restore_DO_EC.Location = New System.Drawing.Point(104, 331)
        Me.Restore_DO_EC.Name = "Restore_DO_EC"
        Me.Restore_DO_EC.Size = New System.Drawing.Size(140, 24)
        Me.Restore_DO_EC.TabIndex = 13
        Me.Restore_DO_EC.Text = "Restore DO/EC"
        Me.Restore_DO_EC.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(8, 205)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(94, 16)
        Me.Label51.TabIndex = 14
        Me.Label51.Text = "EC Standard:"
        '
        'CAL_EC_BUTTON
        '
        Me.CAL_EC_BUTTON.Location = New System.Drawing.Point(250, 175)
        Me.CAL_EC_BUTTON.Name = "CAL_EC_BUTTON"
        Me.CAL_EC_BUTTON.Size = New System.Drawing.Size(46, 23)
        Me.CAL_EC_BUTTON.TabIndex = 15
        Me.CAL_EC_BUTTON.Text = "Cal"
        Me.CAL_EC_BUTTON.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 179)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 16)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "EC Cal:"
        '
        'EC_CAL_BOX
        '
        Me.EC_CAL_BOX.Location = New System.Drawing.Point(104, 176)
        Me.EC_CAL_BOX.Name = "EC_CAL_BOX"
        Me.EC_CAL_BOX.ReadOnly = True
        Me.EC_CAL_BOX.BackColor = System.Drawing.Color.White
        Me.EC_CAL_BOX.Size = New System.Drawing.Size(140, 20)
        Me.EC_CAL_BOX.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 127)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(94, 16)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "EC:"
        '
        'EC_BOX
        '
        Me.EC_BOX.Location = New System.Drawing.Point(104, 124)
        Me.EC_BOX.Name = "EC_BOX"
        Me.EC_BOX.ReadOnly = True
        Me.EC_BOX.BackColor = System.Drawing.Color.White
        Me.EC_BOX.Size = New System.Drawing.Size(100, 20)
        Me.EC_BOX.TabIndex = 19
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 153)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(94, 16)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "EC Ref Temp:"
        '
        'AUX1_P3_STD
        '
        Me.AUX1_P3_STD.Location = New System.Drawing.Point(196, 124)
        Me.AUX1_P3_STD.Name = "AUX1_P3_STD"
        Me.AUX1_P3_STD.ReadOnly = True
        Me.AUX1_P3_STD.BackColor = System.Drawing.Color.White
        Me.AUX1_P3_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX1_P3_STD.TabIndex = 12
        '
        'AUX1_P2_STD
        '
        Me.AUX1_P2_STD.Location = New System.Drawing.Point(196, 98)
        Me.AUX1_P2_STD.Name = "AUX1_P2_STD"
        Me.AUX1_P2_STD.ReadOnly = True
        Me.AUX1_P2_STD.BackColor = System.Drawing.Color.White
        Me.AUX1_P2_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX1_P2_STD.TabIndex = 13
        '
        'AUX1_P1_STD
        '
        Me.AUX1_P1_STD.Location = New System.Drawing.Point(196, 72)
        Me.AUX1_P1_STD.Name = "AUX1_P1_STD"
        Me.AUX1_P1_STD.ReadOnly = True
        Me.AUX1_P1_STD.BackColor = System.Drawing.Color.White
        Me.AUX1_P1_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX1_P1_STD.TabIndex = 14
        '
        'Restore_pH
        '
        Me.Restore_pH.Location = New System.Drawing.Point(90, 227)
        Me.Restore_pH.Name = "Restore_pH"
        Me.Restore_pH.Size = New System.Drawing.Size(140, 24)
        Me.Restore_pH.TabIndex = 18
        Me.Restore_pH.Text = "Restore pH/ORP"
        Me.Restore_pH.UseVisualStyleBackColor = False
        '
        'AUX2_P3_STD
        '
        Me.AUX2_P3_STD.Location = New System.Drawing.Point(196, 124)
        Me.AUX2_P3_STD.Name = "AUX2_P3_STD"
        Me.AUX2_P3_STD.ReadOnly = True
        Me.AUX2_P3_STD.BackColor = System.Drawing.Color.White
        Me.AUX2_P3_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX2_P3_STD.TabIndex = 12
        '
        'AUX2_P2_STD
        '
        Me.AUX2_P2_STD.Location = New System.Drawing.Point(196, 98)
        Me.AUX2_P2_STD.Name = "AUX2_P2_STD"
        Me.AUX2_P2_STD.ReadOnly = True
        Me.AUX2_P2_STD.BackColor = System.Drawing.Color.White
        Me.AUX2_P2_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX2_P2_STD.TabIndex = 13
        '
        'AUX2_P1_STD
        '
        Me.AUX2_P1_STD.Location = New System.Drawing.Point(196, 72)
        Me.AUX2_P1_STD.Name = "AUX2_P1_STD"
        Me.AUX2_P1_STD.ReadOnly = True
        Me.AUX2_P1_STD.BackColor = System.Drawing.Color.White
        Me.AUX2_P1_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX2_P1_STD.TabIndex = 14
        '
        'AUX3_P3_STD
        '
        Me.AUX3_P3_STD.Location = New System.Drawing.Point(196, 124)
        Me.AUX3_P3_STD.Name = "AUX3_P3_STD"
        Me.AUX3_P3_STD.ReadOnly = True
        Me.AUX3_P3_STD.BackColor = System.Drawing.Color.White
        Me.AUX3_P3_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX3_P3_STD.TabIndex = 12
        '
        'AUX3_P2_STD
        '
        Me.AUX3_P2_STD.Location = New System.Drawing.Point(196, 98)
        Me.AUX3_P2_STD.Name = "AUX3_P2_STD"
        Me.AUX3_P2_STD.ReadOnly = True
        Me.AUX3_P2_STD.BackColor = System.Drawing.Color.White
        Me.AUX3_P2_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX3_P2_STD.TabIndex = 13
        '
        'AUX3_P1_STD
        '
        Me.AUX3_P1_STD.Location = New System.Drawing.Point(196, 72)
        Me.AUX3_P1_STD.Name = "AUX3_P1_STD"
        Me.AUX3_P1_STD.ReadOnly = True
        Me.AUX3_P1_STD.BackColor = System.Drawing.Color.White
        Me.AUX3_P1_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX3_P1_STD.TabIndex = 14
        '
        'Restore_A1
        '
        Me.Restore_A1.Location = New System.Drawing.Point(204, 17)
        Me.Restore_A1.Name = "Restore_A1"
        Me.Restore_A1.Size = New System.Drawing.Size(116, 24)
        Me.Restore_A1.TabIndex = 15
        Me.Restore_A1.Text = "Restore"
        Me.Restore_A1.UseVisualStyleBackColor = False
        '
        'Restore_A2
        '
        Me.Restore_A2.Location = New System.Drawing.Point(204, 17)
        Me.Restore_A2.Name = "Restore_A2"
        Me.Restore_A2.Size = New System.Drawing.Size(116, 24)
        Me.Restore_A2.TabIndex = 15
        Me.Restore_A2.Text = "Restore"
        Me.Restore_A2.UseVisualStyleBackColor = False
        '
        'Restore_A3
        '
        Me.Restore_A3.Location = New System.Drawing.Point(204, 17)
        Me.Restore_A3.Name = "Restore_A3"
        Me.Restore_A3.Size = New System.Drawing.Size(116, 24)
        Me.Restore_A3.TabIndex = 15
        Me.Restore_A3.Text = "Restore"
        Me.Restore_A3.UseVisualStyleBackColor = False
        '
        'Restore_A5
        '
        Me.Restore_A5.Location = New System.Drawing.Point(204, 17)
        Me.Restore_A5.Name = "Restore_A5"
        Me.Restore_A5.Size = New System.Drawing.Size(116, 24)
        Me.Restore_A5.TabIndex = 12
        Me.Restore_A5.Text = "Restore"
        Me.Restore_A5.UseVisualStyleBackColor = False
        '
        'Restore_A6
        '
        Me.Restore_A6.Location = New System.Drawing.Point(204, 17)
        Me.Restore_A6.Name = "Restore_A6"
        Me.Restore_A6.Size = New System.Drawing.Size(116, 24)
        Me.Restore_A6.TabIndex = 12
        Me.Restore_A6.Text = "Restore"
        Me.Restore_A6.UseVisualStyleBackColor = False
        '
        'Restore_A4
        '
        Me.Restore_A4.Location = New System.Drawing.Point(204, 17)
        Me.Restore_A4.Name = "Restore_A4"
        Me.Restore_A4.Size = New System.Drawing.Size(116, 24)
        Me.Restore_A4.TabIndex = 12
        Me.Restore_A4.Text = "Restore"
        Me.Restore_A4.UseVisualStyleBackColor = False
        '
        'AUX5_P3_STD
        '
        Me.AUX5_P3_STD.Location = New System.Drawing.Point(196, 124)
        Me.AUX5_P3_STD.Name = "AUX5_P3_STD"
        Me.AUX5_P3_STD.ReadOnly = True
        Me.AUX5_P3_STD.BackColor = System.Drawing.Color.White
        Me.AUX5_P3_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX5_P3_STD.TabIndex = 13
        '
        'AUX5_P2_STD
        '
        Me.AUX5_P2_STD.Location = New System.Drawing.Point(196, 98)
        Me.AUX5_P2_STD.Name = "AUX5_P2_STD"
        Me.AUX5_P2_STD.ReadOnly = True
        Me.AUX5_P2_STD.BackColor = System.Drawing.Color.White
        Me.AUX5_P2_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX5_P2_STD.TabIndex = 14
        '
        'AUX5_P1_STD
        '
        Me.AUX5_P1_STD.Location = New System.Drawing.Point(196, 72)
        Me.AUX5_P1_STD.Name = "AUX5_P1_STD"
        Me.AUX5_P1_STD.ReadOnly = True
        Me.AUX5_P1_STD.BackColor = System.Drawing.Color.White
        Me.AUX5_P1_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX5_P1_STD.TabIndex = 15
        '
        'AUX6_P3_STD
        '
        Me.AUX6_P3_STD.Location = New System.Drawing.Point(196, 124)
        Me.AUX6_P3_STD.Name = "AUX6_P3_STD"
        Me.AUX6_P3_STD.ReadOnly = True
        Me.AUX6_P3_STD.BackColor = System.Drawing.Color.White
        Me.AUX6_P3_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX6_P3_STD.TabIndex = 13
        '
        'AUX6_P2_STD
        '
        Me.AUX6_P2_STD.Location = New System.Drawing.Point(196, 98)
        Me.AUX6_P2_STD.Name = "AUX6_P2_STD"
        Me.AUX6_P2_STD.ReadOnly = True
        Me.AUX6_P2_STD.BackColor = System.Drawing.Color.White
        Me.AUX6_P2_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX6_P2_STD.TabIndex = 14
        '
        'AUX6_P1_STD
        '
        Me.AUX6_P1_STD.Location = New System.Drawing.Point(196, 72)
        Me.AUX6_P1_STD.Name = "AUX6_P1_STD"
        Me.AUX6_P1_STD.ReadOnly = True
        Me.AUX6_P1_STD.BackColor = System.Drawing.Color.White
        Me.AUX6_P1_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX6_P1_STD.TabIndex = 15
        '
        'AUX4_P3_STD
        '
        Me.AUX4_P3_STD.Location = New System.Drawing.Point(196, 124)
        Me.AUX4_P3_STD.Name = "AUX4_P3_STD"
        Me.AUX4_P3_STD.ReadOnly = True
        Me.AUX4_P3_STD.BackColor = System.Drawing.Color.White
        Me.AUX4_P3_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX4_P3_STD.TabIndex = 13
        '
        'AUX4_P2_STD
        '
        Me.AUX4_P2_STD.Location = New System.Drawing.Point(196, 98)
        Me.AUX4_P2_STD.Name = "AUX4_P2_STD"
        Me.AUX4_P2_STD.ReadOnly = True
        Me.AUX4_P2_STD.BackColor = System.Drawing.Color.White
        Me.AUX4_P2_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX4_P2_STD.TabIndex = 14
        '
        'AUX4_P1_STD
        '
        Me.AUX4_P1_STD.Location = New System.Drawing.Point(196, 72)
        Me.AUX4_P1_STD.Name = "AUX4_P1_STD"
        Me.AUX4_P1_STD.ReadOnly = True
        Me.AUX4_P1_STD.BackColor = System.Drawing.Color.White
        Me.AUX4_P1_STD.Size = New System.Drawing.Size(86, 20)
        Me.AUX4_P1_STD.TabIndex = 15
        '
        'RAPIDCAL_BUTTON
        '
        Me.RAPIDCAL_BUTTON.Location = New System.Drawing.Point(270, 8)
        Me.RAPIDCAL_BUTTON.Name = "RAPIDCAL_BUTTON"
        Me.RAPIDCAL_BUTTON.Size = New System.Drawing.Size(100, 30)
        Me.RAPIDCAL_BUTTON.TabIndex = 18
        Me.RAPIDCAL_BUTTON.Text = "RapidCal"
        Me.RAPIDCAL_BUTTON.UseVisualStyleBackColor = False
        '
        'EC_STD_BOX
        '
        Me.EC_STD_BOX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EC_STD_BOX.FormattingEnabled = True
        Me.EC_STD_BOX.Items.AddRange(New Object() {"2570 uS/cm (RapidCal)", "1413 uS/cm", "12880 uS/cm", "SC35 sea water"})
        Me.EC_STD_BOX.Location = New System.Drawing.Point(104, 202)
        Me.EC_STD_BOX.Name = "EC_STD_BOX"
        Me.EC_STD_BOX.Size = New System.Drawing.Size(188, 21)
        Me.EC_STD_BOX.TabIndex = 21
        '
        'AUX1_TYPE
        '
        Me.AUX1_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AUX1_TYPE.FormattingEnabled = True
        Me.AUX1_TYPE.Items.AddRange(New Object() {"None", "Ammonium", "Nitrate", "Fluoride", "Calcium", "Chloride", "Turbidity", "Chlorophyll", "Phycocyanin", "Phycoerythrin", "Rhodamine", "Fluorescein", "Refined Oil", "CDOM", "Crude Oil", "Tryptophan"})
        Me.AUX1_TYPE.Location = New System.Drawing.Point(48, 18)
        Me.AUX1_TYPE.Name = "AUX1_TYPE"
        Me.AUX1_TYPE.Size = New System.Drawing.Size(150, 21)
        Me.AUX1_TYPE.TabIndex = 16
        '
        'AUX2_TYPE
        '
        Me.AUX2_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AUX2_TYPE.FormattingEnabled = True
        Me.AUX2_TYPE.Items.AddRange(New Object() {"None", "Ammonium", "Nitrate", "Fluoride", "Calcium", "Chloride", "Turbidity", "Chlorophyll", "Phycocyanin", "Phycoerythrin", "Rhodamine", "Fluorescein", "Refined Oil", "CDOM", "Crude Oil", "Tryptophan"})
        Me.AUX2_TYPE.Location = New System.Drawing.Point(48, 18)
        Me.AUX2_TYPE.Name = "AUX2_TYPE"
        Me.AUX2_TYPE.Size = New System.Drawing.Size(150, 21)
        Me.AUX2_TYPE.TabIndex = 16
        '
        'AUX3_TYPE
        '
        Me.AUX3_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AUX3_TYPE.FormattingEnabled = True
        Me.AUX3_TYPE.Items.AddRange(New Object() {"None", "Ammonium", "Nitrate", "Fluoride", "Calcium", "Chloride", "Turbidity", "Chlorophyll", "Phycocyanin", "Phycoerythrin", "Rhodamine", "Fluorescein", "Refined Oil", "CDOM", "Crude Oil", "Tryptophan"})
        Me.AUX3_TYPE.Location = New System.Drawing.Point(48, 18)
        Me.AUX3_TYPE.Name = "AUX3_TYPE"
        Me.AUX3_TYPE.Size = New System.Drawing.Size(150, 21)
        Me.AUX3_TYPE.TabIndex = 16
        '
        'AUX5_TYPE
        '
        Me.AUX5_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AUX5_TYPE.FormattingEnabled = True
        Me.AUX5_TYPE.Items.AddRange(New Object() {"None", "Ammonium", "Nitrate", "Fluoride", "Calcium", "Chloride", "Turbidity", "Chlorophyll", "Phycocyanin", "Phycoerythrin", "Rhodamine", "Fluorescein", "Refined Oil", "CDOM", "Crude Oil", "Tryptophan"})
        Me.AUX5_TYPE.Location = New System.Drawing.Point(48, 18)
        Me.AUX5_TYPE.Name = "AUX5_TYPE"
        Me.AUX5_TYPE.Size = New System.Drawing.Size(150, 21)
        Me.AUX5_TYPE.TabIndex = 16
        '
        'AUX6_TYPE
        '
        Me.AUX6_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AUX6_TYPE.FormattingEnabled = True
        Me.AUX6_TYPE.Items.AddRange(New Object() {"None", "Ammonium", "Nitrate", "Fluoride", "Calcium", "Chloride", "Turbidity", "Chlorophyll", "Phycocyanin", "Phycoerythrin", "Rhodamine", "Fluorescein", "Refined Oil", "CDOM", "Crude Oil", "Tryptophan"})
        Me.AUX6_TYPE.Location = New System.Drawing.Point(48, 18)
        Me.AUX6_TYPE.Name = "AUX6_TYPE"
        Me.AUX6_TYPE.Size = New System.Drawing.Size(150, 21)
        Me.AUX6_TYPE.TabIndex = 16
        '
        'AUX4_TYPE
        '
        Me.AUX4_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AUX4_TYPE.FormattingEnabled = True
        Me.AUX4_TYPE.Items.AddRange(New Object() {"None", "Ammonium", "Nitrate", "Fluoride", "Calcium", "Chloride", "Turbidity", "Chlorophyll", "Phycocyanin", "Phycoerythrin", "Rhodamine", "Fluorescein", "Refined Oil", "CDOM", "Crude Oil", "Tryptophan"})
        Me.AUX4_TYPE.Location = New System.Drawing.Point(48, 18)
        Me.AUX4_TYPE.Name = "AUX4_TYPE"
        Me.AUX4_TYPE.Size = New System.Drawing.Size(150, 21)
        Me.AUX4_TYPE.TabIndex = 16
        '
        'SAVE_REPORT_BUTTON
        '
        Me.SAVE_REPORT_BUTTON.Location = New System.Drawing.Point(376, 8)
        Me.SAVE_REPORT_BUTTON.Name = "SAVE_REPORT_BUTTON"
        Me.SAVE_REPORT_BUTTON.Size = New System.Drawing.Size(110, 30)
        Me.SAVE_REPORT_BUTTON.TabIndex = 19
        Me.SAVE_REPORT_BUTTON.Text = "Save Report"
        Me.SAVE_REPORT_BUTTON.UseVisualStyleBackColor = False
        '
        'START_LOGGING_BUTTON
        '
        Me.START_LOGGING_BUTTON.Location = New System.Drawing.Point(492, 8)
        Me.START_LOGGING_BUTTON.Name = "START_LOGGING_BUTTON"
        Me.START_LOGGING_BUTTON.Size = New System.Drawing.Size(110, 30)
        Me.START_LOGGING_BUTTON.TabIndex = 20
        Me.START_LOGGING_BUTTON.Text = "Start Logging"
        Me.START_LOGGING_BUTTON.UseVisualStyleBackColor = False
        '
        'EC_TEMP
        '
        Me.EC_TEMP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EC_TEMP.FormattingEnabled = True
        Me.EC_TEMP.Items.AddRange(New Object() {"EC at 25C", "EC at 20C"})
        Me.EC_TEMP.Location = New System.Drawing.Point(104, 150)
        Me.EC_TEMP.Name = "EC_TEMP"
        Me.EC_TEMP.Size = New System.Drawing.Size(140, 21)
        Me.EC_TEMP.TabIndex = 22
        '
        'F_TEMP_BUTTON
        '
        Me.F_TEMP_BUTTON.Location = New System.Drawing.Point(234, 22)
        Me.F_TEMP_BUTTON.Name = "F_TEMP_BUTTON"
        Me.F_TEMP_BUTTON.Size = New System.Drawing.Size(40, 18)
        Me.F_TEMP_BUTTON.TabIndex = 3
        Me.F_TEMP_BUTTON.Text = "F"
        Me.F_TEMP_BUTTON.UseVisualStyleBackColor = True
        '
        'C_TEMP_BUTTON
        '
        Me.C_TEMP_BUTTON.Location = New System.Drawing.Point(190, 22)
        Me.C_TEMP_BUTTON.Name = "C_TEMP_BUTTON"
        Me.C_TEMP_BUTTON.Size = New System.Drawing.Size(40, 18)
        Me.C_TEMP_BUTTON.TabIndex = 4
        Me.C_TEMP_BUTTON.Checked = True
        Me.C_TEMP_BUTTON.TabStop = True
        Me.C_TEMP_BUTTON.Text = "C"
        Me.C_TEMP_BUTTON.UseVisualStyleBackColor = True
        '
        'F_DEPTH_BUTTON
        '
        Me.F_DEPTH_BUTTON.Location = New System.Drawing.Point(44, 3)
        Me.F_DEPTH_BUTTON.Name = "F_DEPTH_BUTTON"
        Me.F_DEPTH_BUTTON.Size = New System.Drawing.Size(38, 18)
        Me.F_DEPTH_BUTTON.TabIndex = 0
        Me.F_DEPTH_BUTTON.Text = "ft"
        Me.F_DEPTH_BUTTON.UseVisualStyleBackColor = True
        '
        'M_DEPTH_BUTTON
        '
        Me.M_DEPTH_BUTTON.Location = New System.Drawing.Point(4, 3)
        Me.M_DEPTH_BUTTON.Name = "M_DEPTH_BUTTON"
        Me.M_DEPTH_BUTTON.Size = New System.Drawing.Size(38, 18)
        Me.M_DEPTH_BUTTON.TabIndex = 1
        Me.M_DEPTH_BUTTON.Checked = True
        Me.M_DEPTH_BUTTON.TabStop = True
        Me.M_DEPTH_BUTTON.Text = "m"
        Me.M_DEPTH_BUTTON.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.F_DEPTH_BUTTON)
        Me.Panel1.Controls.Add(Me.M_DEPTH_BUTTON)
        Me.Panel1.Location = New System.Drawing.Point(186, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(86, 24)
        Me.Panel1.TabIndex = 2
        '
        'SSG_BOX
        '
        Me.SSG_BOX.Location = New System.Drawing.Point(104, 280)
        Me.SSG_BOX.Name = "SSG_BOX"
        Me.SSG_BOX.ReadOnly = True
        Me.SSG_BOX.BackColor = System.Drawing.Color.White
        Me.SSG_BOX.Size = New System.Drawing.Size(100, 20)
        Me.SSG_BOX.TabIndex = 23
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(8, 283)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(94, 16)
        Me.Label53.TabIndex = 24
        Me.Label53.Text = "SSG:"
        '
        'SAL_BOX
        '
        Me.SAL_BOX.Location = New System.Drawing.Point(104, 254)
        Me.SAL_BOX.Name = "SAL_BOX"
        Me.SAL_BOX.ReadOnly = True
        Me.SAL_BOX.BackColor = System.Drawing.Color.White
        Me.SAL_BOX.Size = New System.Drawing.Size(100, 20)
        Me.SAL_BOX.TabIndex = 25
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(8, 257)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(94, 16)
        Me.Label52.TabIndex = 26
        Me.Label52.Text = "Salinity:"
        '
        'AUX1_CAL_VALUE_BOX
        '
        Me.AUX1_CAL_VALUE_BOX.Location = New System.Drawing.Point(80, 124)
        Me.AUX1_CAL_VALUE_BOX.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.AUX1_CAL_VALUE_BOX.Name = "AUX1_CAL_VALUE_BOX"
        Me.AUX1_CAL_VALUE_BOX.Size = New System.Drawing.Size(112, 20)
        Me.AUX1_CAL_VALUE_BOX.TabIndex = 17
        Me.AUX1_CAL_VALUE_BOX.Visible = False
        '
        'AUX2_CAL_VALUE_BOX
        '
        Me.AUX2_CAL_VALUE_BOX.Location = New System.Drawing.Point(80, 124)
        Me.AUX2_CAL_VALUE_BOX.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.AUX2_CAL_VALUE_BOX.Name = "AUX2_CAL_VALUE_BOX"
        Me.AUX2_CAL_VALUE_BOX.Size = New System.Drawing.Size(112, 20)
        Me.AUX2_CAL_VALUE_BOX.TabIndex = 17
        Me.AUX2_CAL_VALUE_BOX.Visible = False
        '
        'AUX3_CAL_VALUE_BOX
        '
        Me.AUX3_CAL_VALUE_BOX.Location = New System.Drawing.Point(80, 124)
        Me.AUX3_CAL_VALUE_BOX.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.AUX3_CAL_VALUE_BOX.Name = "AUX3_CAL_VALUE_BOX"
        Me.AUX3_CAL_VALUE_BOX.Size = New System.Drawing.Size(112, 20)
        Me.AUX3_CAL_VALUE_BOX.TabIndex = 17
        Me.AUX3_CAL_VALUE_BOX.Visible = False
        '
        'AUX5_CAL_VALUE_BOX
        '
        Me.AUX5_CAL_VALUE_BOX.Location = New System.Drawing.Point(80, 124)
        Me.AUX5_CAL_VALUE_BOX.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.AUX5_CAL_VALUE_BOX.Name = "AUX5_CAL_VALUE_BOX"
        Me.AUX5_CAL_VALUE_BOX.Size = New System.Drawing.Size(112, 20)
        Me.AUX5_CAL_VALUE_BOX.TabIndex = 17
        Me.AUX5_CAL_VALUE_BOX.Visible = False
        '
        'AUX6_CAL_VALUE_BOX
        '
        Me.AUX6_CAL_VALUE_BOX.Location = New System.Drawing.Point(80, 124)
        Me.AUX6_CAL_VALUE_BOX.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.AUX6_CAL_VALUE_BOX.Name = "AUX6_CAL_VALUE_BOX"
        Me.AUX6_CAL_VALUE_BOX.Size = New System.Drawing.Size(112, 20)
        Me.AUX6_CAL_VALUE_BOX.TabIndex = 17
        Me.AUX6_CAL_VALUE_BOX.Visible = False
        '
        'AUX4_CAL_VALUE_BOX
        '
        Me.AUX4_CAL_VALUE_BOX.Location = New System.Drawing.Point(80, 124)
        Me.AUX4_CAL_VALUE_BOX.Maximum = New Decimal(New Integer() {16777215, 0, 0, 0})
        Me.AUX4_CAL_VALUE_BOX.Name = "AUX4_CAL_VALUE_BOX"
        Me.AUX4_CAL_VALUE_BOX.Size = New System.Drawing.Size(112, 20)
        Me.AUX4_CAL_VALUE_BOX.TabIndex = 17
        Me.AUX4_CAL_VALUE_BOX.Visible = False
        '
        'STAB_BOX
        '
        Me.STAB_BOX.Controls.Add(Me.STAB_LABEL)
        Me.STAB_BOX.Controls.Add(Me.STAB_ProgressBar)
        Me.STAB_BOX.Controls.Add(Me.STAB_BUTTON)
        Me.STAB_BOX.Location = New System.Drawing.Point(306, 506)
        Me.STAB_BOX.Name = "STAB_BOX"
        Me.STAB_BOX.Size = New System.Drawing.Size(300, 110)
        Me.STAB_BOX.TabIndex = 21
        Me.STAB_BOX.Text = "Calibration"
        Me.STAB_BOX.Visible = False
        '
        'STAB_LABEL
        '
        Me.STAB_LABEL.Location = New System.Drawing.Point(8, 20)
        Me.STAB_LABEL.Name = "STAB_LABEL"
        Me.STAB_LABEL.Size = New System.Drawing.Size(284, 18)
        Me.STAB_LABEL.TabIndex = 0
        Me.STAB_LABEL.Text = "Stabilising, please wait..."
        '
        'STAB_ProgressBar
        '
        Me.STAB_ProgressBar.Location = New System.Drawing.Point(8, 42)
        Me.STAB_ProgressBar.Name = "STAB_ProgressBar"
        Me.STAB_ProgressBar.Size = New System.Drawing.Size(284, 20)
        Me.STAB_ProgressBar.TabIndex = 1
        '
        'STAB_BUTTON
        '
        Me.STAB_BUTTON.Location = New System.Drawing.Point(110, 72)
        Me.STAB_BUTTON.Name = "STAB_BUTTON"
        Me.STAB_BUTTON.Size = New System.Drawing.Size(80, 26)
        Me.STAB_BUTTON.TabIndex = 2
        Me.STAB_BUTTON.Text = "Cancel"
        Me.STAB_BUTTON.UseVisualStyleBackColor = False
        '
        'AQUAPLUS_EC_BOX
        '
        Me.AQUAPLUS_EC_BOX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AQUAPLUS_EC_BOX.FormattingEnabled = True
        Me.AQUAPLUS_EC_BOX.Items.AddRange(New Object() {"2570 uS/cm", "1413 uS/cm", "SC35 sea water"})
        Me.AQUAPLUS_EC_BOX.Location = New System.Drawing.Point(104, 202)
        Me.AQUAPLUS_EC_BOX.Name = "AQUAPLUS_EC_BOX"
        Me.AQUAPLUS_EC_BOX.Size = New System.Drawing.Size(188, 21)
        Me.AQUAPLUS_EC_BOX.TabIndex = 27
        Me.AQUAPLUS_EC_BOX.Visible = False
        '
        'EC_CAL_VALUE_BOX_V5
        '
        Me.EC_CAL_VALUE_BOX_V5.Location = New System.Drawing.Point(104, 228)
        Me.EC_CAL_VALUE_BOX_V5.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.EC_CAL_VALUE_BOX_V5.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.EC_CAL_VALUE_BOX_V5.Name = "EC_CAL_VALUE_BOX_V5"
        Me.EC_CAL_VALUE_BOX_V5.Size = New System.Drawing.Size(90, 20)
        Me.EC_CAL_VALUE_BOX_V5.TabIndex = 28
        Me.EC_CAL_VALUE_BOX_V5.Value = New Decimal(New Integer() {12880, 0, 0, 0})
        Me.EC_CAL_VALUE_BOX_V5.Visible = False
        '
        'ORP_CAL_VALUE_BOX
        '
        Me.ORP_CAL_VALUE_BOX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ORP_CAL_VALUE_BOX.FormattingEnabled = True
        Me.ORP_CAL_VALUE_BOX.Items.AddRange(New Object() {"229 mV (Zobell)", "475 mV (Light)"})
        Me.ORP_CAL_VALUE_BOX.Location = New System.Drawing.Point(90, 202)
        Me.ORP_CAL_VALUE_BOX.Name = "ORP_CAL_VALUE_BOX"
        Me.ORP_CAL_VALUE_BOX.Size = New System.Drawing.Size(140, 21)
        Me.ORP_CAL_VALUE_BOX.TabIndex = 19
        '
        'ORP_CAL_VALUE_Label
        '
        Me.ORP_CAL_VALUE_Label.Location = New System.Drawing.Point(8, 205)
        Me.ORP_CAL_VALUE_Label.Name = "ORP_CAL_VALUE_Label"
        Me.ORP_CAL_VALUE_Label.Size = New System.Drawing.Size(80, 16)
        Me.ORP_CAL_VALUE_Label.TabIndex = 20
        Me.ORP_CAL_VALUE_Label.Text = "ORP Std:"
        '
        'EC_STD_BOX_V5
        '
        Me.EC_STD_BOX_V5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EC_STD_BOX_V5.FormattingEnabled = True
        Me.EC_STD_BOX_V5.Items.AddRange(New Object() {"2570 uS/cm (RapidCal)", "User value (uS/cm)", "SC35 sea water"})
        Me.EC_STD_BOX_V5.Location = New System.Drawing.Point(104, 202)
        Me.EC_STD_BOX_V5.Name = "EC_STD_BOX_V5"
        Me.EC_STD_BOX_V5.Size = New System.Drawing.Size(188, 21)
        Me.EC_STD_BOX_V5.TabIndex = 29
        Me.EC_STD_BOX_V5.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 231)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 16)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Std Value uS/cm:"
        Me.Label2.Visible = False
        '
        'cal_depth
        '
        Me.cal_depth.Location = New System.Drawing.Point(70, 50)
        Me.cal_depth.Name = "cal_depth"
        Me.cal_depth.Size = New System.Drawing.Size(110, 26)
        Me.cal_depth.TabIndex = 3
        Me.cal_depth.Text = "Cal Zero"
        Me.cal_depth.UseVisualStyleBackColor = False
        '
        'Logging_rate
        '
        Me.Logging_rate.Location = New System.Drawing.Point(690, 13)
        Me.Logging_rate.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.Logging_rate.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.Logging_rate.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.Logging_rate.Name = "Logging_rate"
        Me.Logging_rate.Size = New System.Drawing.Size(60, 20)
        Me.Logging_rate.TabIndex = 22
        Me.Logging_rate.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(612, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 16)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Log rate (s):"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1280, 626)
        Me.Controls.Add(Me.Connect_button)
        Me.Controls.Add(Me.CLEAN_PROBE_BUTTON)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PROBE_SW_BOX)
        Me.Controls.Add(Me.PROBE_SN_BOX)
        Me.Controls.Add(Me.PROBE_TYPE_BOX)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox11)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.RAPIDCAL_BUTTON)
        Me.Controls.Add(Me.SAVE_REPORT_BUTTON)
        Me.Controls.Add(Me.START_LOGGING_BUTTON)
        Me.Controls.Add(Me.STAB_BOX)
        Me.Controls.Add(Me.Logging_rate)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Water Quality Probe - Readings, Calibration and Logging"
        CType(Me.Baro_Box, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUX1_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUX2_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUX3_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUX5_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUX6_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUX4_CAL_VALUE_BOX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EC_CAL_VALUE_BOX_V5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Logging_rate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.STAB_BOX.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents Connect_button As System.Windows.Forms.Button
    Friend WithEvents CLEAN_PROBE_BUTTON As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents ToolTip9 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TEMP_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DO_CAL_100_BOX As System.Windows.Forms.TextBox
    Friend WithEvents DO_CAL_ZERO_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DO_PC_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents DEPTH_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Depth_Label As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents AUX1_P3 As System.Windows.Forms.TextBox
    Friend WithEvents AUX1_P3_Label As System.Windows.Forms.Label
    Friend WithEvents AUX1_OUT As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents AUX1_P1 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents AUX1_P2 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents AUX7_OUT As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Cal_DO_100 As System.Windows.Forms.Button
    Friend WithEvents Cal_DO_Zero As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PH_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PH4_CAL_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PH7_CAL_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MV_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ORP_CAL_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents ORP_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PH10_CAL_BOX As System.Windows.Forms.TextBox
    Friend WithEvents Cal_pH_7 As System.Windows.Forms.Button
    Friend WithEvents Cal_pH_4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Cal_ORP As System.Windows.Forms.Button
    Friend WithEvents Cal_pH_10 As System.Windows.Forms.Button
    Friend WithEvents PROBE_SW_BOX As System.Windows.Forms.TextBox
    Friend WithEvents PROBE_SN_BOX As System.Windows.Forms.TextBox
    Friend WithEvents PROBE_TYPE_BOX As System.Windows.Forms.TextBox
    Friend WithEvents CAL_A1_P3 As System.Windows.Forms.Button
    Friend WithEvents CAL_A1_P2 As System.Windows.Forms.Button
    Friend WithEvents Cal_A1_P1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CAL_A2_P3 As System.Windows.Forms.Button
    Friend WithEvents CAL_A2_P2 As System.Windows.Forms.Button
    Friend WithEvents CAL_A2_P1 As System.Windows.Forms.Button
    Friend WithEvents AUX2_P3 As System.Windows.Forms.TextBox
    Friend WithEvents AUX2_P3_LABEL As System.Windows.Forms.Label
    Friend WithEvents AUX2_OUT As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AUX2_P1 As System.Windows.Forms.TextBox
End Class
