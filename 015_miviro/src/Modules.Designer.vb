Partial Class Modules
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem21 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem22 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem23 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem24 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem26 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem27 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem28 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem29 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem30 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem31 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem32 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem33 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem41 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem42 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem43 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem44 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem45 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem46 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem47 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem48 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem49 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem50 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem51 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Modules))
        Dim ValueListItem52 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem53 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem54 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem55 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem56 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem57 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem58 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem59 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem60 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem61 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem62 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem63 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem64 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CustomFieldNameTxt = New System.Windows.Forms.TextBox()
        Me.OpsMGRModeCb = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.SCServerCb = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.SCDomainTxt = New System.Windows.Forms.TextBox()
        Me.SCUserNameTxt = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.SCPasswordTxt = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.SCIntervalTxt = New System.Windows.Forms.TextBox()
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton()
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton()
        Me.MonitorCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.TypeCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DeviceCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSFlowControlCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSStopBitsCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSParityCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSDataBitsCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSBaudRateCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSComCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.EmailTypeCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox()
        Me.QueueServerGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TxtTemplate = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtOutIBMMQName = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CmbQueueType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtInIBMMQName = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CmbIBMMQDevice = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.TxtIBMMQManager = New System.Windows.Forms.TextBox()
        Me.TxtIBMMQChannel = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CallerGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DualPortRecodringChb = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.VMRChb = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LinesCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ModemCB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.EmailGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.SMSGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        Me.SMSCommand = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CbSMSCommand = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSMQ = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.CbSMSMQ = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.CbSMSType = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.SMSSerial = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ScomGroupBox = New Infragistics.Win.Misc.UltraGroupBox()
        CType(Me.OpsMGRModeCb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SCServerCb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonitorCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeviceCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSFlowControlCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSStopBitsCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSParityCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSDataBitsCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSBaudRateCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSComCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmailTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.QueueServerGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QueueServerGroupBox.SuspendLayout()
        CType(Me.TxtTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbQueueType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbIBMMQDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CallerGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CallerGroupBox.SuspendLayout()
        CType(Me.LinesCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ModemCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmailGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.EmailGroupBox.SuspendLayout()
        CType(Me.SMSGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SMSGroupBox.SuspendLayout()
        CType(Me.SMSCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SMSCommand.SuspendLayout()
        CType(Me.CbSMSCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSMQ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SMSMQ.SuspendLayout()
        CType(Me.CbSMSMQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CbSMSType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SMSSerial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SMSSerial.SuspendLayout()
        CType(Me.ScomGroupBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScomGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(92, 106)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(180, 20)
        Me.TextBox1.TabIndex = 3
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(92, 159)
        Me.TextBox3.MaxLength = 5
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(121, 20)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.TabStop = False
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(92, 80)
        Me.TextBox4.MaxLength = 50
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(180, 20)
        Me.TextBox4.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(19, 158)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "Password"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(19, 106)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "SMTP"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(19, 184)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Address"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(19, 132)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "User Name"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(19, 80)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "POP3"
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.Color.White
        Me.TextBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox9.Location = New System.Drawing.Point(86, 181)
        Me.TextBox9.MaxLength = 1000
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(184, 20)
        Me.TextBox9.TabIndex = 16
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.Color.White
        Me.TextBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox8.Location = New System.Drawing.Point(86, 103)
        Me.TextBox8.MaxLength = 1000
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(184, 20)
        Me.TextBox8.TabIndex = 13
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.Color.White
        Me.TextBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox7.Location = New System.Drawing.Point(86, 155)
        Me.TextBox7.MaxLength = 50
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox7.Size = New System.Drawing.Size(184, 20)
        Me.TextBox7.TabIndex = 15
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.White
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(86, 129)
        Me.TextBox6.MaxLength = 50
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(184, 20)
        Me.TextBox6.TabIndex = 14
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.White
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(86, 77)
        Me.TextBox5.MaxLength = 1000
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(184, 20)
        Me.TextBox5.TabIndex = 12
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(21, 167)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 13)
        Me.Label22.TabIndex = 21
        Me.Label22.Text = "Field Name"
        Me.Label22.Visible = False
        '
        'CustomFieldNameTxt
        '
        Me.CustomFieldNameTxt.BackColor = System.Drawing.Color.White
        Me.CustomFieldNameTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CustomFieldNameTxt.Location = New System.Drawing.Point(93, 164)
        Me.CustomFieldNameTxt.MaxLength = 50
        Me.CustomFieldNameTxt.Name = "CustomFieldNameTxt"
        Me.CustomFieldNameTxt.Size = New System.Drawing.Size(184, 20)
        Me.CustomFieldNameTxt.TabIndex = 22
        Me.CustomFieldNameTxt.Visible = False
        '
        'OpsMGRModeCb
        '
        Me.OpsMGRModeCb.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.OpsMGRModeCb.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.OpsMGRModeCb.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = "ValueListItem0"
        ValueListItem1.DisplayText = "Polling"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "Custom Field Polling"
        Me.OpsMGRModeCb.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OpsMGRModeCb.Location = New System.Drawing.Point(94, 134)
        Me.OpsMGRModeCb.Name = "OpsMGRModeCb"
        Me.OpsMGRModeCb.Size = New System.Drawing.Size(184, 21)
        Me.OpsMGRModeCb.TabIndex = 21
        Me.OpsMGRModeCb.Visible = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(21, 138)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(34, 13)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Mode"
        Me.Label21.Visible = False
        '
        'SCServerCb
        '
        Me.SCServerCb.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.SCServerCb.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.SCServerCb.Location = New System.Drawing.Point(93, 27)
        Me.SCServerCb.Name = "SCServerCb"
        Me.SCServerCb.Size = New System.Drawing.Size(184, 21)
        Me.SCServerCb.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(21, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 13)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Device"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(153, 198)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(44, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Minutes"
        Me.Label15.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(21, 60)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Domain"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(21, 112)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Password"
        '
        'SCDomainTxt
        '
        Me.SCDomainTxt.BackColor = System.Drawing.Color.White
        Me.SCDomainTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.SCDomainTxt.Location = New System.Drawing.Point(93, 57)
        Me.SCDomainTxt.MaxLength = 1000
        Me.SCDomainTxt.Name = "SCDomainTxt"
        Me.SCDomainTxt.Size = New System.Drawing.Size(184, 20)
        Me.SCDomainTxt.TabIndex = 18
        '
        'SCUserNameTxt
        '
        Me.SCUserNameTxt.BackColor = System.Drawing.Color.White
        Me.SCUserNameTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.SCUserNameTxt.Location = New System.Drawing.Point(93, 83)
        Me.SCUserNameTxt.MaxLength = 50
        Me.SCUserNameTxt.Name = "SCUserNameTxt"
        Me.SCUserNameTxt.Size = New System.Drawing.Size(184, 20)
        Me.SCUserNameTxt.TabIndex = 19
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(21, 198)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(42, 13)
        Me.Label50.TabIndex = 8
        Me.Label50.Text = "Interval"
        Me.Label50.Visible = False
        '
        'SCPasswordTxt
        '
        Me.SCPasswordTxt.BackColor = System.Drawing.Color.White
        Me.SCPasswordTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.SCPasswordTxt.Location = New System.Drawing.Point(93, 109)
        Me.SCPasswordTxt.MaxLength = 50
        Me.SCPasswordTxt.Name = "SCPasswordTxt"
        Me.SCPasswordTxt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SCPasswordTxt.Size = New System.Drawing.Size(184, 20)
        Me.SCPasswordTxt.TabIndex = 20
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(21, 86)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(60, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "User Name"
        '
        'SCIntervalTxt
        '
        Me.SCIntervalTxt.BackColor = System.Drawing.Color.White
        Me.SCIntervalTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.SCIntervalTxt.Location = New System.Drawing.Point(93, 195)
        Me.SCIntervalTxt.MaxLength = 6
        Me.SCIntervalTxt.Name = "SCIntervalTxt"
        Me.SCIntervalTxt.Size = New System.Drawing.Size(54, 20)
        Me.SCIntervalTxt.TabIndex = 23
        Me.SCIntervalTxt.Visible = False
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(174, 491)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 10
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.OKBtn.Location = New System.Drawing.Point(255, 491)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 11
        Me.OKBtn.Text = "&OK"
        '
        'MonitorCB
        '
        Me.MonitorCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.MonitorCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.MonitorCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem3.DataValue = "ValueListItem0"
        ValueListItem3.DisplayText = "Yes"
        ValueListItem4.DataValue = "ValueListItem1"
        ValueListItem4.DisplayText = "No"
        ValueListItem5.DataValue = "ValueListItem2"
        ValueListItem5.DisplayText = "Bidirectional"
        Me.MonitorCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4, ValueListItem5})
        Me.MonitorCB.Location = New System.Drawing.Point(92, 192)
        Me.MonitorCB.Name = "MonitorCB"
        Me.MonitorCB.Size = New System.Drawing.Size(180, 21)
        Me.MonitorCB.TabIndex = 5
        '
        'TypeCB
        '
        Me.TypeCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.TypeCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.TypeCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.TypeCB.Location = New System.Drawing.Point(92, 53)
        Me.TypeCB.Name = "TypeCB"
        Me.TypeCB.Size = New System.Drawing.Size(180, 21)
        Me.TypeCB.TabIndex = 1
        '
        'DeviceCB
        '
        Me.DeviceCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.DeviceCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.DeviceCB.Location = New System.Drawing.Point(92, 132)
        Me.DeviceCB.Name = "DeviceCB"
        Me.DeviceCB.Size = New System.Drawing.Size(180, 21)
        Me.DeviceCB.TabIndex = 4
        '
        'SMSFlowControlCB
        '
        Me.SMSFlowControlCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.SMSFlowControlCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.SMSFlowControlCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem6.DataValue = "ValueListItem0"
        ValueListItem6.DisplayText = "Xon / Xoff"
        ValueListItem7.DataValue = "ValueListItem1"
        ValueListItem7.DisplayText = "Hardware"
        ValueListItem8.DataValue = "ValueListItem2"
        ValueListItem8.DisplayText = "None"
        Me.SMSFlowControlCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8})
        Me.SMSFlowControlCB.Location = New System.Drawing.Point(80, 145)
        Me.SMSFlowControlCB.Name = "SMSFlowControlCB"
        Me.SMSFlowControlCB.Size = New System.Drawing.Size(149, 21)
        Me.SMSFlowControlCB.TabIndex = 29
        '
        'SMSStopBitsCB
        '
        Me.SMSStopBitsCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.SMSStopBitsCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.SMSStopBitsCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem9.DataValue = "ValueListItem0"
        ValueListItem9.DisplayText = "1"
        ValueListItem10.DataValue = "ValueListItem1"
        ValueListItem10.DisplayText = "1.5"
        ValueListItem11.DataValue = "ValueListItem2"
        ValueListItem11.DisplayText = "2"
        Me.SMSStopBitsCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9, ValueListItem10, ValueListItem11})
        Me.SMSStopBitsCB.Location = New System.Drawing.Point(80, 118)
        Me.SMSStopBitsCB.Name = "SMSStopBitsCB"
        Me.SMSStopBitsCB.Size = New System.Drawing.Size(149, 21)
        Me.SMSStopBitsCB.TabIndex = 28
        '
        'SMSParityCB
        '
        Me.SMSParityCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.SMSParityCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.SMSParityCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem12.DataValue = "ValueListItem0"
        ValueListItem12.DisplayText = "Even"
        ValueListItem13.DataValue = "ValueListItem1"
        ValueListItem13.DisplayText = "Odd"
        ValueListItem14.DataValue = "ValueListItem2"
        ValueListItem14.DisplayText = "None"
        ValueListItem15.DataValue = "ValueListItem3"
        ValueListItem15.DisplayText = "Mark"
        ValueListItem16.DataValue = "ValueListItem4"
        ValueListItem16.DisplayText = "Space"
        Me.SMSParityCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem12, ValueListItem13, ValueListItem14, ValueListItem15, ValueListItem16})
        Me.SMSParityCB.Location = New System.Drawing.Point(80, 91)
        Me.SMSParityCB.Name = "SMSParityCB"
        Me.SMSParityCB.Size = New System.Drawing.Size(149, 21)
        Me.SMSParityCB.TabIndex = 27
        '
        'SMSDataBitsCB
        '
        Me.SMSDataBitsCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.SMSDataBitsCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.SMSDataBitsCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem17.DataValue = "ValueListItem0"
        ValueListItem17.DisplayText = "5"
        ValueListItem18.DataValue = "ValueListItem1"
        ValueListItem18.DisplayText = "6"
        ValueListItem19.DataValue = "ValueListItem2"
        ValueListItem19.DisplayText = "7"
        ValueListItem20.DataValue = "ValueListItem3"
        ValueListItem20.DisplayText = "8"
        Me.SMSDataBitsCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem17, ValueListItem18, ValueListItem19, ValueListItem20})
        Me.SMSDataBitsCB.Location = New System.Drawing.Point(79, 64)
        Me.SMSDataBitsCB.Name = "SMSDataBitsCB"
        Me.SMSDataBitsCB.Size = New System.Drawing.Size(149, 21)
        Me.SMSDataBitsCB.TabIndex = 26
        '
        'SMSBaudRateCB
        '
        Me.SMSBaudRateCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.SMSBaudRateCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.SMSBaudRateCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem21.DataValue = "ValueListItem0"
        ValueListItem21.DisplayText = "9600"
        ValueListItem22.DataValue = "ValueListItem1"
        ValueListItem22.DisplayText = "19200"
        ValueListItem23.DataValue = "ValueListItem2"
        ValueListItem23.DisplayText = "38400"
        ValueListItem24.DataValue = "ValueListItem3"
        ValueListItem24.DisplayText = "57600"
        ValueListItem25.DataValue = "ValueListItem4"
        ValueListItem25.DisplayText = "115200"
        ValueListItem26.DataValue = "ValueListItem5"
        ValueListItem26.DisplayText = "230400"
        ValueListItem27.DataValue = "ValueListItem6"
        ValueListItem27.DisplayText = "460800"
        ValueListItem28.DataValue = "ValueListItem7"
        ValueListItem28.DisplayText = "921600"
        Me.SMSBaudRateCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem21, ValueListItem22, ValueListItem23, ValueListItem24, ValueListItem25, ValueListItem26, ValueListItem27, ValueListItem28})
        Me.SMSBaudRateCB.Location = New System.Drawing.Point(79, 37)
        Me.SMSBaudRateCB.Name = "SMSBaudRateCB"
        Me.SMSBaudRateCB.Size = New System.Drawing.Size(149, 21)
        Me.SMSBaudRateCB.TabIndex = 25
        '
        'SMSComCB
        '
        Me.SMSComCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.SMSComCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.SMSComCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem29.DataValue = "ValueListItem0"
        ValueListItem29.DisplayText = "1"
        ValueListItem30.DataValue = "ValueListItem1"
        ValueListItem30.DisplayText = "2"
        ValueListItem31.DataValue = "ValueListItem2"
        ValueListItem31.DisplayText = "3"
        ValueListItem32.DataValue = "ValueListItem3"
        ValueListItem32.DisplayText = "4"
        ValueListItem33.DataValue = "ValueListItem4"
        ValueListItem33.DisplayText = "5"
        ValueListItem34.DataValue = "ValueListItem5"
        ValueListItem34.DisplayText = "6"
        ValueListItem35.DataValue = "ValueListItem6"
        ValueListItem35.DisplayText = "7"
        ValueListItem36.DataValue = "ValueListItem7"
        ValueListItem36.DisplayText = "8"
        ValueListItem37.DataValue = "ValueListItem8"
        ValueListItem37.DisplayText = "9"
        ValueListItem38.DataValue = "ValueListItem9"
        ValueListItem38.DisplayText = "10"
        ValueListItem39.DataValue = "ValueListItem10"
        ValueListItem39.DisplayText = "11"
        ValueListItem40.DataValue = "ValueListItem11"
        ValueListItem40.DisplayText = "12"
        ValueListItem41.DataValue = "ValueListItem12"
        ValueListItem41.DisplayText = "13"
        ValueListItem42.DataValue = "ValueListItem13"
        ValueListItem42.DisplayText = "14"
        ValueListItem43.DataValue = "ValueListItem14"
        ValueListItem43.DisplayText = "15"
        ValueListItem44.DataValue = "ValueListItem15"
        ValueListItem44.DisplayText = "16"
        ValueListItem45.DataValue = "ValueListItem16"
        ValueListItem45.DisplayText = "17"
        ValueListItem46.DataValue = "ValueListItem17"
        ValueListItem46.DisplayText = "18"
        ValueListItem47.DataValue = "ValueListItem18"
        ValueListItem47.DisplayText = "19"
        ValueListItem48.DataValue = "ValueListItem19"
        ValueListItem48.DisplayText = "20"
        Me.SMSComCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem29, ValueListItem30, ValueListItem31, ValueListItem32, ValueListItem33, ValueListItem34, ValueListItem35, ValueListItem36, ValueListItem37, ValueListItem38, ValueListItem39, ValueListItem40, ValueListItem41, ValueListItem42, ValueListItem43, ValueListItem44, ValueListItem45, ValueListItem46, ValueListItem47, ValueListItem48})
        Me.SMSComCB.Location = New System.Drawing.Point(80, 10)
        Me.SMSComCB.Name = "SMSComCB"
        Me.SMSComCB.Size = New System.Drawing.Size(149, 21)
        Me.SMSComCB.TabIndex = 24
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(3, 149)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 13)
        Me.Label31.TabIndex = 18
        Me.Label31.Text = "Flow Control"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(3, 122)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(49, 13)
        Me.Label30.TabIndex = 17
        Me.Label30.Text = "Stop Bits"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(4, 95)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(33, 13)
        Me.Label29.TabIndex = 16
        Me.Label29.Text = "Parity"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(4, 68)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(50, 13)
        Me.Label28.TabIndex = 15
        Me.Label28.Text = "Data Bits"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(4, 41)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "BaudRate"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(4, 14)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(53, 13)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "COM Port"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox3.Location = New System.Drawing.Point(86, 54)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(176, 17)
        Me.CheckBox3.TabIndex = 11
        Me.CheckBox3.Text = "Windows pop-up authentication"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'EmailTypeCB
        '
        Me.EmailTypeCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.EmailTypeCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.EmailTypeCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem49.DataValue = "ValueListItem0"
        ValueListItem49.DisplayText = "POP3"
        ValueListItem50.DataValue = "ValueListItem1"
        ValueListItem50.DisplayText = "WebDAV"
        ValueListItem51.DataValue = "ValueListItem2"
        ValueListItem51.DisplayText = "WebDAV & SMTP"
        Me.EmailTypeCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem49, ValueListItem50, ValueListItem51})
        Me.EmailTypeCB.Location = New System.Drawing.Point(86, 27)
        Me.EmailTypeCB.Name = "EmailTypeCB"
        Me.EmailTypeCB.Size = New System.Drawing.Size(180, 21)
        Me.EmailTypeCB.TabIndex = 10
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(19, 31)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(31, 13)
        Me.Label33.TabIndex = 15
        Me.Label33.Text = "Type"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(27, 196)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Monitor"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(27, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(35, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(27, 166)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Port"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(27, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Device"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(27, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Description"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(27, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Type"
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Office2007Ribbon
        Me.BackPanel.Controls.Add(Me.QueueServerGroupBox)
        Me.BackPanel.Controls.Add(Me.CheckBox2)
        Me.BackPanel.Controls.Add(Me.CallerGroupBox)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.EmailGroupBox)
        Me.BackPanel.Controls.Add(Me.SMSGroupBox)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.MonitorCB)
        Me.BackPanel.Controls.Add(Me.ScomGroupBox)
        Me.BackPanel.Controls.Add(Me.Label3)
        Me.BackPanel.Controls.Add(Me.TypeCB)
        Me.BackPanel.Controls.Add(Me.Label7)
        Me.BackPanel.Controls.Add(Me.Label1)
        Me.BackPanel.Controls.Add(Me.DeviceCB)
        Me.BackPanel.Controls.Add(Me.Label6)
        Me.BackPanel.Controls.Add(Me.Label2)
        Me.BackPanel.Controls.Add(Me.TextBox4)
        Me.BackPanel.Controls.Add(Me.Label4)
        Me.BackPanel.Controls.Add(Me.TextBox1)
        Me.BackPanel.Controls.Add(Me.TextBox3)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(356, 534)
        Me.BackPanel.TabIndex = 0
        '
        'QueueServerGroupBox
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.QueueServerGroupBox.Appearance = Appearance1
        Me.QueueServerGroupBox.Controls.Add(Me.TxtTemplate)
        Me.QueueServerGroupBox.Controls.Add(Me.Label27)
        Me.QueueServerGroupBox.Controls.Add(Me.Label26)
        Me.QueueServerGroupBox.Controls.Add(Me.TxtOutIBMMQName)
        Me.QueueServerGroupBox.Controls.Add(Me.Label25)
        Me.QueueServerGroupBox.Controls.Add(Me.CmbQueueType)
        Me.QueueServerGroupBox.Controls.Add(Me.Label19)
        Me.QueueServerGroupBox.Controls.Add(Me.TxtInIBMMQName)
        Me.QueueServerGroupBox.Controls.Add(Me.Label23)
        Me.QueueServerGroupBox.Controls.Add(Me.Label24)
        Me.QueueServerGroupBox.Controls.Add(Me.CmbIBMMQDevice)
        Me.QueueServerGroupBox.Controls.Add(Me.TxtIBMMQManager)
        Me.QueueServerGroupBox.Controls.Add(Me.TxtIBMMQChannel)
        Me.QueueServerGroupBox.Controls.Add(Me.Label34)
        Me.QueueServerGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QueueServerGroupBox.Location = New System.Drawing.Point(581, 288)
        Me.QueueServerGroupBox.Name = "QueueServerGroupBox"
        Me.QueueServerGroupBox.Size = New System.Drawing.Size(300, 236)
        Me.QueueServerGroupBox.TabIndex = 17
        Me.QueueServerGroupBox.Text = "Queue Server"
        '
        'TxtTemplate
        '
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        EditorButton1.Appearance = Appearance7
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.TxtTemplate.ButtonsRight.Add(EditorButton1)
        Me.TxtTemplate.Location = New System.Drawing.Point(112, 206)
        Me.TxtTemplate.Name = "TxtTemplate"
        Me.TxtTemplate.Size = New System.Drawing.Size(167, 21)
        Me.TxtTemplate.TabIndex = 27
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(21, 210)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(71, 13)
        Me.Label27.TabIndex = 26
        Me.Label27.Text = "Out Template"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(21, 183)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(90, 13)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "Out Queue Name"
        '
        'TxtOutIBMMQName
        '
        Me.TxtOutIBMMQName.BackColor = System.Drawing.Color.White
        Me.TxtOutIBMMQName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtOutIBMMQName.Location = New System.Drawing.Point(112, 180)
        Me.TxtOutIBMMQName.MaxLength = 50
        Me.TxtOutIBMMQName.Name = "TxtOutIBMMQName"
        Me.TxtOutIBMMQName.Size = New System.Drawing.Size(166, 20)
        Me.TxtOutIBMMQName.TabIndex = 25
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(22, 42)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(31, 13)
        Me.Label25.TabIndex = 23
        Me.Label25.Text = "Type"
        '
        'CmbQueueType
        '
        Me.CmbQueueType.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CmbQueueType.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.CmbQueueType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem52.DataValue = "ValueListItem0"
        ValueListItem52.DisplayText = "IBM Webshere MQ"
        ValueListItem53.DataValue = "ValueListItem1"
        ValueListItem53.DisplayText = "Microsoft Message Queue"
        Me.CmbQueueType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem52, ValueListItem53})
        Me.CmbQueueType.Location = New System.Drawing.Point(112, 38)
        Me.CmbQueueType.Name = "CmbQueueType"
        Me.CmbQueueType.Size = New System.Drawing.Size(166, 21)
        Me.CmbQueueType.TabIndex = 22
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(22, 154)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 13)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "In Queue Name"
        '
        'TxtInIBMMQName
        '
        Me.TxtInIBMMQName.BackColor = System.Drawing.Color.White
        Me.TxtInIBMMQName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtInIBMMQName.Location = New System.Drawing.Point(111, 151)
        Me.TxtInIBMMQName.MaxLength = 50
        Me.TxtInIBMMQName.Name = "TxtInIBMMQName"
        Me.TxtInIBMMQName.Size = New System.Drawing.Size(167, 20)
        Me.TxtInIBMMQName.TabIndex = 21
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(21, 74)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 13)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "Device"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(21, 100)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(84, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Queue Manager"
        '
        'CmbIBMMQDevice
        '
        Me.CmbIBMMQDevice.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CmbIBMMQDevice.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.CmbIBMMQDevice.Location = New System.Drawing.Point(111, 70)
        Me.CmbIBMMQDevice.Name = "CmbIBMMQDevice"
        Me.CmbIBMMQDevice.Size = New System.Drawing.Size(166, 21)
        Me.CmbIBMMQDevice.TabIndex = 17
        '
        'TxtIBMMQManager
        '
        Me.TxtIBMMQManager.BackColor = System.Drawing.Color.White
        Me.TxtIBMMQManager.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtIBMMQManager.Location = New System.Drawing.Point(111, 97)
        Me.TxtIBMMQManager.MaxLength = 50
        Me.TxtIBMMQManager.Name = "TxtIBMMQManager"
        Me.TxtIBMMQManager.Size = New System.Drawing.Size(166, 20)
        Me.TxtIBMMQManager.TabIndex = 19
        '
        'TxtIBMMQChannel
        '
        Me.TxtIBMMQChannel.BackColor = System.Drawing.Color.White
        Me.TxtIBMMQChannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtIBMMQChannel.Location = New System.Drawing.Point(111, 123)
        Me.TxtIBMMQChannel.MaxLength = 1000
        Me.TxtIBMMQChannel.Name = "TxtIBMMQChannel"
        Me.TxtIBMMQChannel.Size = New System.Drawing.Size(166, 20)
        Me.TxtIBMMQChannel.TabIndex = 18
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(21, 126)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(46, 13)
        Me.Label34.TabIndex = 15
        Me.Label34.Text = "Channel"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Location = New System.Drawing.Point(30, 25)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox2.TabIndex = 0
        Me.CheckBox2.Text = "Enable Module"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'CallerGroupBox
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.CallerGroupBox.Appearance = Appearance2
        Me.CallerGroupBox.Controls.Add(Me.DualPortRecodringChb)
        Me.CallerGroupBox.Controls.Add(Me.Label20)
        Me.CallerGroupBox.Controls.Add(Me.VMRChb)
        Me.CallerGroupBox.Controls.Add(Me.Label5)
        Me.CallerGroupBox.Controls.Add(Me.LinesCB)
        Me.CallerGroupBox.Controls.Add(Me.ModemCB)
        Me.CallerGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CallerGroupBox.Location = New System.Drawing.Point(904, 36)
        Me.CallerGroupBox.Name = "CallerGroupBox"
        Me.CallerGroupBox.Size = New System.Drawing.Size(300, 236)
        Me.CallerGroupBox.TabIndex = 6
        Me.CallerGroupBox.Text = "Caller Server"
        '
        'DualPortRecodringChb
        '
        Me.DualPortRecodringChb.AutoSize = True
        Me.DualPortRecodringChb.BackColor = System.Drawing.Color.Transparent
        Me.DualPortRecodringChb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DualPortRecodringChb.ForeColor = System.Drawing.Color.Black
        Me.DualPortRecodringChb.Location = New System.Drawing.Point(81, 119)
        Me.DualPortRecodringChb.Name = "DualPortRecodringChb"
        Me.DualPortRecodringChb.Size = New System.Drawing.Size(144, 17)
        Me.DualPortRecodringChb.TabIndex = 9
        Me.DualPortRecodringChb.Text = "Use Dual Port Recording"
        Me.DualPortRecodringChb.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(19, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 13)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Device"
        '
        'VMRChb
        '
        Me.VMRChb.AutoSize = True
        Me.VMRChb.BackColor = System.Drawing.Color.Transparent
        Me.VMRChb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.VMRChb.ForeColor = System.Drawing.Color.Black
        Me.VMRChb.Location = New System.Drawing.Point(81, 93)
        Me.VMRChb.Name = "VMRChb"
        Me.VMRChb.Size = New System.Drawing.Size(113, 17)
        Me.VMRChb.TabIndex = 8
        Me.VMRChb.Text = "Voice Recognition"
        Me.VMRChb.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(19, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Lines"
        '
        'LinesCB
        '
        Me.LinesCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.LinesCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.LinesCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem54.DataValue = "ValueListItem0"
        ValueListItem54.DisplayText = "1"
        ValueListItem55.DataValue = "ValueListItem1"
        ValueListItem55.DisplayText = "2"
        ValueListItem56.DataValue = "ValueListItem2"
        ValueListItem56.DisplayText = "3"
        ValueListItem57.DataValue = "ValueListItem3"
        ValueListItem57.DisplayText = "4"
        ValueListItem58.DataValue = "ValueListItem4"
        ValueListItem58.DisplayText = "5"
        ValueListItem59.DataValue = "ValueListItem5"
        ValueListItem59.DisplayText = "6"
        ValueListItem60.DataValue = "ValueListItem6"
        ValueListItem60.DisplayText = "7"
        ValueListItem61.DataValue = "ValueListItem7"
        ValueListItem61.DisplayText = "8"
        Me.LinesCB.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem54, ValueListItem55, ValueListItem56, ValueListItem57, ValueListItem58, ValueListItem59, ValueListItem60, ValueListItem61})
        Me.LinesCB.Location = New System.Drawing.Point(81, 54)
        Me.LinesCB.Name = "LinesCB"
        Me.LinesCB.Size = New System.Drawing.Size(62, 21)
        Me.LinesCB.TabIndex = 7
        '
        'ModemCB
        '
        Me.ModemCB.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ModemCB.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.ModemCB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.ModemCB.Location = New System.Drawing.Point(81, 27)
        Me.ModemCB.Name = "ModemCB"
        Me.ModemCB.Size = New System.Drawing.Size(180, 21)
        Me.ModemCB.TabIndex = 6
        '
        'EmailGroupBox
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.EmailGroupBox.Appearance = Appearance3
        Me.EmailGroupBox.Controls.Add(Me.CheckBox3)
        Me.EmailGroupBox.Controls.Add(Me.Label33)
        Me.EmailGroupBox.Controls.Add(Me.EmailTypeCB)
        Me.EmailGroupBox.Controls.Add(Me.TextBox9)
        Me.EmailGroupBox.Controls.Add(Me.Label8)
        Me.EmailGroupBox.Controls.Add(Me.Label10)
        Me.EmailGroupBox.Controls.Add(Me.TextBox8)
        Me.EmailGroupBox.Controls.Add(Me.TextBox5)
        Me.EmailGroupBox.Controls.Add(Me.Label9)
        Me.EmailGroupBox.Controls.Add(Me.Label11)
        Me.EmailGroupBox.Controls.Add(Me.TextBox7)
        Me.EmailGroupBox.Controls.Add(Me.TextBox6)
        Me.EmailGroupBox.Controls.Add(Me.Label12)
        Me.EmailGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmailGroupBox.Location = New System.Drawing.Point(30, 231)
        Me.EmailGroupBox.Name = "EmailGroupBox"
        Me.EmailGroupBox.Size = New System.Drawing.Size(300, 236)
        Me.EmailGroupBox.TabIndex = 7
        Me.EmailGroupBox.Text = "Email Server"
        '
        'SMSGroupBox
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.SMSGroupBox.Appearance = Appearance4
        Me.SMSGroupBox.Controls.Add(Me.SMSCommand)
        Me.SMSGroupBox.Controls.Add(Me.SMSMQ)
        Me.SMSGroupBox.Controls.Add(Me.Label35)
        Me.SMSGroupBox.Controls.Add(Me.CbSMSType)
        Me.SMSGroupBox.Controls.Add(Me.SMSSerial)
        Me.SMSGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SMSGroupBox.Location = New System.Drawing.Point(581, 43)
        Me.SMSGroupBox.Name = "SMSGroupBox"
        Me.SMSGroupBox.Size = New System.Drawing.Size(300, 236)
        Me.SMSGroupBox.TabIndex = 9
        Me.SMSGroupBox.Text = "SMS Server"
        '
        'SMSCommand
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Me.SMSCommand.Appearance = Appearance5
        Me.SMSCommand.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.SystemSingle
        Me.SMSCommand.Controls.Add(Me.Label36)
        Me.SMSCommand.Controls.Add(Me.CbSMSCommand)
        Me.SMSCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SMSCommand.Location = New System.Drawing.Point(315, 171)
        Me.SMSCommand.Name = "SMSCommand"
        Me.SMSCommand.Size = New System.Drawing.Size(249, 177)
        Me.SMSCommand.TabIndex = 30
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(7, 14)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(54, 13)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Command"
        '
        'CbSMSCommand
        '
        Me.CbSMSCommand.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CbSMSCommand.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.CbSMSCommand.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CbSMSCommand.Location = New System.Drawing.Point(10, 30)
        Me.CbSMSCommand.Name = "CbSMSCommand"
        Me.CbSMSCommand.Size = New System.Drawing.Size(235, 21)
        Me.CbSMSCommand.TabIndex = 24
        '
        'SMSMQ
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.SMSMQ.Appearance = Appearance6
        Me.SMSMQ.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.SystemSingle
        Me.SMSMQ.Controls.Add(Me.Label37)
        Me.SMSMQ.Controls.Add(Me.CbSMSMQ)
        Me.SMSMQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SMSMQ.Location = New System.Drawing.Point(346, 19)
        Me.SMSMQ.Name = "SMSMQ"
        Me.SMSMQ.Size = New System.Drawing.Size(249, 177)
        Me.SMSMQ.TabIndex = 31
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(7, 14)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(106, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "brilaVik MQ Server"
        '
        'CbSMSMQ
        '
        Me.CbSMSMQ.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CbSMSMQ.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.CbSMSMQ.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CbSMSMQ.Location = New System.Drawing.Point(10, 30)
        Me.CbSMSMQ.Name = "CbSMSMQ"
        Me.CbSMSMQ.Size = New System.Drawing.Size(235, 21)
        Me.CbSMSMQ.TabIndex = 24
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(34, 32)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(31, 13)
        Me.Label35.TabIndex = 29
        Me.Label35.Text = "Type"
        '
        'CbSMSType
        '
        Me.CbSMSType.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CbSMSType.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAlternate
        Me.CbSMSType.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem62.DataValue = "ValueListItem2"
        ValueListItem62.DisplayText = "Command"
        ValueListItem63.DataValue = "ValueListItem1"
        ValueListItem63.DisplayText = "brilaVik MQ Server"
        ValueListItem64.DataValue = "ValueListItem0"
        ValueListItem64.DisplayText = "Serial Port"
        Me.CbSMSType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem62, ValueListItem63, ValueListItem64})
        Me.CbSMSType.Location = New System.Drawing.Point(107, 28)
        Me.CbSMSType.Name = "CbSMSType"
        Me.CbSMSType.Size = New System.Drawing.Size(149, 21)
        Me.CbSMSType.TabIndex = 30
        Me.CbSMSType.Text = "Serial Port"
        '
        'SMSSerial
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Me.SMSSerial.Appearance = Appearance8
        Me.SMSSerial.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.SystemSingle
        Me.SMSSerial.Controls.Add(Me.SMSFlowControlCB)
        Me.SMSSerial.Controls.Add(Me.Label32)
        Me.SMSSerial.Controls.Add(Me.Label31)
        Me.SMSSerial.Controls.Add(Me.SMSStopBitsCB)
        Me.SMSSerial.Controls.Add(Me.SMSComCB)
        Me.SMSSerial.Controls.Add(Me.Label18)
        Me.SMSSerial.Controls.Add(Me.Label30)
        Me.SMSSerial.Controls.Add(Me.SMSParityCB)
        Me.SMSSerial.Controls.Add(Me.SMSBaudRateCB)
        Me.SMSSerial.Controls.Add(Me.Label28)
        Me.SMSSerial.Controls.Add(Me.Label29)
        Me.SMSSerial.Controls.Add(Me.SMSDataBitsCB)
        Me.SMSSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SMSSerial.Location = New System.Drawing.Point(28, 53)
        Me.SMSSerial.Name = "SMSSerial"
        Me.SMSSerial.Size = New System.Drawing.Size(249, 177)
        Me.SMSSerial.TabIndex = 28
        '
        'ScomGroupBox
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.ScomGroupBox.Appearance = Appearance9
        Me.ScomGroupBox.Controls.Add(Me.Label22)
        Me.ScomGroupBox.Controls.Add(Me.Label16)
        Me.ScomGroupBox.Controls.Add(Me.CustomFieldNameTxt)
        Me.ScomGroupBox.Controls.Add(Me.SCIntervalTxt)
        Me.ScomGroupBox.Controls.Add(Me.OpsMGRModeCb)
        Me.ScomGroupBox.Controls.Add(Me.Label17)
        Me.ScomGroupBox.Controls.Add(Me.Label21)
        Me.ScomGroupBox.Controls.Add(Me.SCPasswordTxt)
        Me.ScomGroupBox.Controls.Add(Me.SCServerCb)
        Me.ScomGroupBox.Controls.Add(Me.Label50)
        Me.ScomGroupBox.Controls.Add(Me.SCUserNameTxt)
        Me.ScomGroupBox.Controls.Add(Me.Label15)
        Me.ScomGroupBox.Controls.Add(Me.SCDomainTxt)
        Me.ScomGroupBox.Controls.Add(Me.Label13)
        Me.ScomGroupBox.Controls.Add(Me.Label14)
        Me.ScomGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScomGroupBox.Location = New System.Drawing.Point(904, 308)
        Me.ScomGroupBox.Name = "ScomGroupBox"
        Me.ScomGroupBox.Size = New System.Drawing.Size(300, 236)
        Me.ScomGroupBox.TabIndex = 8
        Me.ScomGroupBox.Text = "SCOM"
        '
        'Modules
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(356, 534)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Modules"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modules"
        CType(Me.OpsMGRModeCb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCServerCb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonitorCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeviceCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSFlowControlCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSStopBitsCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSParityCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSDataBitsCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSBaudRateCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSComCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmailTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        CType(Me.QueueServerGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QueueServerGroupBox.ResumeLayout(False)
        Me.QueueServerGroupBox.PerformLayout()
        CType(Me.TxtTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbQueueType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbIBMMQDevice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CallerGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CallerGroupBox.ResumeLayout(False)
        Me.CallerGroupBox.PerformLayout()
        CType(Me.LinesCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ModemCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmailGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.EmailGroupBox.ResumeLayout(False)
        Me.EmailGroupBox.PerformLayout()
        CType(Me.SMSGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SMSGroupBox.ResumeLayout(False)
        Me.SMSGroupBox.PerformLayout()
        CType(Me.SMSCommand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SMSCommand.ResumeLayout(False)
        Me.SMSCommand.PerformLayout()
        CType(Me.CbSMSCommand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSMQ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SMSMQ.ResumeLayout(False)
        Me.SMSMQ.PerformLayout()
        CType(Me.CbSMSMQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CbSMSType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SMSSerial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SMSSerial.ResumeLayout(False)
        Me.SMSSerial.PerformLayout()
        CType(Me.ScomGroupBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScomGroupBox.ResumeLayout(False)
        Me.ScomGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
