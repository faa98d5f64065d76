Partial Class SettingsControl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.SaveBtn = New Infragistics.Win.Misc.UltraButton
        Me.CustomPanel12 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.CustomPanel10 = New Infragistics.Win.Misc.UltraGroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.CheckBox23 = New System.Windows.Forms.CheckBox
        Me.CustomPanel4 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TrackBarEx3 = New Syncfusion.Windows.Forms.Tools.TrackBarEx(-5, 5)
        Me.TrackBarEx2 = New Syncfusion.Windows.Forms.Tools.TrackBarEx(0, 100)
        Me.ComboBoxAdv1 = New Syncfusion.Windows.Forms.Tools.ComboBoxAdv
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton
        Me.CustomPanel16 = New Infragistics.Win.Misc.UltraGroupBox
        Me.RemoveBtn = New Infragistics.Win.Misc.UltraButton
        Me.AddBtn = New Infragistics.Win.Misc.UltraButton
        Me.RefreshBtn = New Infragistics.Win.Misc.UltraButton
        Me.UltraComboEditor1 = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.ListBox2 = New System.Windows.Forms.ListBox
        Me.CustomPanel9 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.CustomPanel8 = New Infragistics.Win.Misc.UltraGroupBox
        Me.SyncBtn = New Infragistics.Win.Misc.UltraButton
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.CheckBox24 = New System.Windows.Forms.CheckBox
        Me.CheckBox34 = New System.Windows.Forms.CheckBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.STime = New System.Windows.Forms.DateTimePicker
        Me.CheckBox33 = New System.Windows.Forms.CheckBox
        Me.CheckBox30 = New System.Windows.Forms.CheckBox
        Me.CheckBox29 = New System.Windows.Forms.CheckBox
        Me.CheckBox28 = New System.Windows.Forms.CheckBox
        Me.CheckBox27 = New System.Windows.Forms.CheckBox
        Me.CheckBox26 = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.CheckBox22 = New System.Windows.Forms.CheckBox
        Me.CustomPanel15 = New Infragistics.Win.Misc.UltraGroupBox
        Me.ResetBtn = New Infragistics.Win.Misc.UltraButton
        Me.ConnectBtn = New Infragistics.Win.Misc.UltraButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraButton2 = New Infragistics.Win.Misc.UltraButton
        Me.CustomPanel7 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.ShiftManagementURL = New System.Windows.Forms.TextBox
        Me.CustomPanel6 = New Infragistics.Win.Misc.UltraGroupBox
        Me.ReportInstanceName = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.ReportServerDomain = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.ReportServerWebService = New System.Windows.Forms.TextBox
        Me.ReportServerPassword = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.ReportServerUser = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.ReportServerURL = New System.Windows.Forms.TextBox
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraButton3 = New Infragistics.Win.Misc.UltraButton
        Me.GroupPanel1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UpmsgTxt2 = New System.Windows.Forms.TextBox
        Me.DownMsgTxt2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.UpTimeCmb2 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.ReportsChb2 = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.MaxAlertCmb2 = New System.Windows.Forms.ComboBox
        Me.GroupPanel2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UpmsgTxt1 = New System.Windows.Forms.TextBox
        Me.DownMsgTxt1 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.UpTimeCmb = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.ProductNumberTxt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.BrowseBtn = New Infragistics.Win.Misc.UltraButton
        Me.InstallBtn = New Infragistics.Win.Misc.UltraButton
        Me.LicensePathTxt = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label30 = New System.Windows.Forms.Label
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ChkAutomaticUpdates = New System.Windows.Forms.CheckBox
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.CustomPanel12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel12.SuspendLayout()
        CType(Me.CustomPanel10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel10.SuspendLayout()
        CType(Me.CustomPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel4.SuspendLayout()
        CType(Me.ComboBoxAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.CustomPanel16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel16.SuspendLayout()
        CType(Me.UltraComboEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel9.SuspendLayout()
        CType(Me.CustomPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel8.SuspendLayout()
        CType(Me.CustomPanel15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel15.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.CustomPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel7.SuspendLayout()
        CType(Me.CustomPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CustomPanel6.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.GroupPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel1.SuspendLayout()
        CType(Me.GroupPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel2.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.ProductNumberTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LicensePathTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.ChkAutomaticUpdates)
        Me.UltraTabPageControl3.Controls.Add(Me.SaveBtn)
        Me.UltraTabPageControl3.Controls.Add(Me.CustomPanel12)
        Me.UltraTabPageControl3.Controls.Add(Me.CustomPanel10)
        Me.UltraTabPageControl3.Controls.Add(Me.CheckBox23)
        Me.UltraTabPageControl3.Controls.Add(Me.CustomPanel4)
        Me.UltraTabPageControl3.Controls.Add(Me.CheckBox11)
        Me.UltraTabPageControl3.Controls.Add(Me.CheckBox7)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 20)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1007, 597)
        '
        'SaveBtn
        '
        Me.SaveBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaveBtn.Location = New System.Drawing.Point(16, 543)
        Me.SaveBtn.Name = "SaveBtn"
        Me.SaveBtn.Size = New System.Drawing.Size(100, 23)
        Me.SaveBtn.TabIndex = 51
        Me.SaveBtn.Text = "&Save Settings"
        '
        'CustomPanel12
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel12.Appearance = Appearance1
        Appearance2.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel12.ContentAreaAppearance = Appearance2
        Me.CustomPanel12.Controls.Add(Me.TextBox4)
        Me.CustomPanel12.Controls.Add(Me.TextBox5)
        Me.CustomPanel12.Controls.Add(Me.Label38)
        Me.CustomPanel12.Controls.Add(Me.Label39)
        Me.CustomPanel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel12.Location = New System.Drawing.Point(288, 322)
        Me.CustomPanel12.Name = "CustomPanel12"
        Me.CustomPanel12.Size = New System.Drawing.Size(246, 122)
        Me.CustomPanel12.TabIndex = 36
        Me.CustomPanel12.Text = "Default Unix credentials"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(83, 78)
        Me.TextBox4.MaxLength = 1000
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox4.Size = New System.Drawing.Size(139, 20)
        Me.TextBox4.TabIndex = 10
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.Color.White
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(83, 49)
        Me.TextBox5.MaxLength = 1000
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(139, 20)
        Me.TextBox5.TabIndex = 9
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(24, 81)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(53, 13)
        Me.Label38.TabIndex = 28
        Me.Label38.Text = "Password"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(24, 52)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(58, 13)
        Me.Label39.TabIndex = 27
        Me.Label39.Text = "User name"
        '
        'CustomPanel10
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel10.Appearance = Appearance3
        Appearance4.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel10.ContentAreaAppearance = Appearance4
        Me.CustomPanel10.Controls.Add(Me.TextBox1)
        Me.CustomPanel10.Controls.Add(Me.TextBox2)
        Me.CustomPanel10.Controls.Add(Me.TextBox3)
        Me.CustomPanel10.Controls.Add(Me.Label31)
        Me.CustomPanel10.Controls.Add(Me.Label32)
        Me.CustomPanel10.Controls.Add(Me.Label33)
        Me.CustomPanel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel10.Location = New System.Drawing.Point(16, 322)
        Me.CustomPanel10.Name = "CustomPanel10"
        Me.CustomPanel10.Size = New System.Drawing.Size(246, 122)
        Me.CustomPanel10.TabIndex = 34
        Me.CustomPanel10.Text = "Default Windows credentials"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(86, 78)
        Me.TextBox1.MaxLength = 1000
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox1.Size = New System.Drawing.Size(139, 20)
        Me.TextBox1.TabIndex = 8
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(86, 49)
        Me.TextBox2.MaxLength = 1000
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(139, 20)
        Me.TextBox2.TabIndex = 7
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(86, 23)
        Me.TextBox3.MaxLength = 1000
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(139, 20)
        Me.TextBox3.TabIndex = 6
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(22, 28)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(43, 13)
        Me.Label31.TabIndex = 29
        Me.Label31.Text = "Domain"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(22, 81)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(53, 13)
        Me.Label32.TabIndex = 28
        Me.Label32.Text = "Password"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(22, 52)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(58, 13)
        Me.Label33.TabIndex = 27
        Me.Label33.Text = "User name"
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox23.ForeColor = System.Drawing.Color.Black
        Me.CheckBox23.Location = New System.Drawing.Point(16, 90)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox23.Size = New System.Drawing.Size(202, 17)
        Me.CheckBox23.TabIndex = 2
        Me.CheckBox23.Text = "Create a problem object automatically"
        Me.CheckBox23.UseVisualStyleBackColor = False
        '
        'CustomPanel4
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.BorderColor = System.Drawing.Color.Black
        Appearance5.BorderColor2 = System.Drawing.Color.Black
        Appearance5.BorderColor3DBase = System.Drawing.Color.Black
        Me.CustomPanel4.Appearance = Appearance5
        Appearance6.BorderColor = System.Drawing.Color.Gray
        Appearance6.BorderColor2 = System.Drawing.Color.White
        Me.CustomPanel4.ContentAreaAppearance = Appearance6
        Me.CustomPanel4.Controls.Add(Me.Label4)
        Me.CustomPanel4.Controls.Add(Me.Label5)
        Me.CustomPanel4.Controls.Add(Me.Label6)
        Me.CustomPanel4.Controls.Add(Me.TrackBarEx3)
        Me.CustomPanel4.Controls.Add(Me.TrackBarEx2)
        Me.CustomPanel4.Controls.Add(Me.ComboBoxAdv1)
        Me.CustomPanel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel4.Location = New System.Drawing.Point(16, 143)
        Me.CustomPanel4.Name = "CustomPanel4"
        Me.CustomPanel4.Size = New System.Drawing.Size(518, 156)
        Me.CustomPanel4.TabIndex = 32
        Me.CustomPanel4.Text = "Voice Settings"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Voice type"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(22, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Speech speed"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Voice volume"
        '
        'TrackBarEx3
        '
        Me.TrackBarEx3.Location = New System.Drawing.Point(116, 111)
        Me.TrackBarEx3.Name = "TrackBarEx3"
        Me.TrackBarEx3.Size = New System.Drawing.Size(382, 20)
        Me.TrackBarEx3.TabIndex = 5
        Me.TrackBarEx3.Text = "TrackBarEx3"
        Me.TrackBarEx3.TimerInterval = 100
        Me.TrackBarEx3.TrackBarGradientEnd = System.Drawing.Color.Silver
        Me.TrackBarEx3.TrackBarGradientStart = System.Drawing.Color.Gray
        Me.TrackBarEx3.Value = 5
        '
        'TrackBarEx2
        '
        Me.TrackBarEx2.Location = New System.Drawing.Point(116, 71)
        Me.TrackBarEx2.Name = "TrackBarEx2"
        Me.TrackBarEx2.Size = New System.Drawing.Size(382, 20)
        Me.TrackBarEx2.TabIndex = 4
        Me.TrackBarEx2.Text = "TrackBarEx2"
        Me.TrackBarEx2.TimerInterval = 100
        Me.TrackBarEx2.TrackBarGradientEnd = System.Drawing.Color.Silver
        Me.TrackBarEx2.TrackBarGradientStart = System.Drawing.Color.Gray
        Me.TrackBarEx2.Value = 50
        '
        'ComboBoxAdv1
        '
        Me.ComboBoxAdv1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAdv1.FlatStyle = Syncfusion.Windows.Forms.Tools.ComboFlatStyle.Standard
        Me.ComboBoxAdv1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBoxAdv1.IgnoreThemeBackground = True
        Me.ComboBoxAdv1.Location = New System.Drawing.Point(116, 26)
        Me.ComboBoxAdv1.Name = "ComboBoxAdv1"
        Me.ComboBoxAdv1.Size = New System.Drawing.Size(382, 21)
        Me.ComboBoxAdv1.Style = Syncfusion.Windows.Forms.VisualStyle.Office2007
        Me.ComboBoxAdv1.TabIndex = 3
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox11.ForeColor = System.Drawing.Color.Black
        Me.CheckBox11.Location = New System.Drawing.Point(16, 44)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox11.Size = New System.Drawing.Size(188, 17)
        Me.CheckBox11.TabIndex = 0
        Me.CheckBox11.Text = "Do not log no suitable drop events"
        Me.CheckBox11.UseVisualStyleBackColor = False
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox7.ForeColor = System.Drawing.Color.Black
        Me.CheckBox7.Location = New System.Drawing.Point(16, 67)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox7.Size = New System.Drawing.Size(212, 17)
        Me.CheckBox7.TabIndex = 1
        Me.CheckBox7.Text = "Add ""Response not required"" to emails "
        Me.CheckBox7.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraButton1)
        Me.UltraTabPageControl1.Controls.Add(Me.CustomPanel16)
        Me.UltraTabPageControl1.Controls.Add(Me.CustomPanel9)
        Me.UltraTabPageControl1.Controls.Add(Me.CustomPanel8)
        Me.UltraTabPageControl1.Controls.Add(Me.CustomPanel15)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1007, 597)
        '
        'UltraButton1
        '
        Me.UltraButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraButton1.Location = New System.Drawing.Point(16, 543)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(100, 23)
        Me.UltraButton1.TabIndex = 52
        Me.UltraButton1.Text = "&Save Settings"
        '
        'CustomPanel16
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel16.Appearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel16.ContentAreaAppearance = Appearance8
        Me.CustomPanel16.Controls.Add(Me.RemoveBtn)
        Me.CustomPanel16.Controls.Add(Me.AddBtn)
        Me.CustomPanel16.Controls.Add(Me.RefreshBtn)
        Me.CustomPanel16.Controls.Add(Me.UltraComboEditor1)
        Me.CustomPanel16.Controls.Add(Me.Label27)
        Me.CustomPanel16.Controls.Add(Me.Label26)
        Me.CustomPanel16.Controls.Add(Me.ListBox2)
        Me.CustomPanel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel16.Location = New System.Drawing.Point(254, 40)
        Me.CustomPanel16.Name = "CustomPanel16"
        Me.CustomPanel16.Size = New System.Drawing.Size(553, 222)
        Me.CustomPanel16.TabIndex = 31
        Me.CustomPanel16.Text = "Source Selection"
        '
        'RemoveBtn
        '
        Me.RemoveBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoveBtn.Location = New System.Drawing.Point(464, 119)
        Me.RemoveBtn.Name = "RemoveBtn"
        Me.RemoveBtn.Size = New System.Drawing.Size(75, 23)
        Me.RemoveBtn.TabIndex = 11
        Me.RemoveBtn.Text = "R&emove"
        '
        'AddBtn
        '
        Me.AddBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AddBtn.Location = New System.Drawing.Point(464, 90)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(75, 23)
        Me.AddBtn.TabIndex = 9
        Me.AddBtn.Text = "&Add"
        '
        'RefreshBtn
        '
        Me.RefreshBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RefreshBtn.Location = New System.Drawing.Point(464, 38)
        Me.RefreshBtn.Name = "RefreshBtn"
        Me.RefreshBtn.Size = New System.Drawing.Size(75, 23)
        Me.RefreshBtn.TabIndex = 8
        Me.RefreshBtn.Text = "Refres&h"
        '
        'UltraComboEditor1
        '
        Me.UltraComboEditor1.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.UltraComboEditor1.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.UltraComboEditor1.Location = New System.Drawing.Point(23, 40)
        Me.UltraComboEditor1.Name = "UltraComboEditor1"
        Me.UltraComboEditor1.Size = New System.Drawing.Size(435, 21)
        Me.UltraComboEditor1.TabIndex = 7
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(21, 64)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(73, 13)
        Me.Label27.TabIndex = 25
        Me.Label27.Text = "Selected OUs"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(20, 19)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(42, 13)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "OU List"
        '
        'ListBox2
        '
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(23, 90)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(435, 108)
        Me.ListBox2.TabIndex = 10
        '
        'CustomPanel9
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel9.Appearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel9.ContentAreaAppearance = Appearance10
        Me.CustomPanel9.Controls.Add(Me.Label7)
        Me.CustomPanel9.Controls.Add(Me.ComboBox2)
        Me.CustomPanel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel9.Location = New System.Drawing.Point(16, 476)
        Me.CustomPanel9.Name = "CustomPanel9"
        Me.CustomPanel9.Size = New System.Drawing.Size(240, 61)
        Me.CustomPanel9.TabIndex = 36
        Me.CustomPanel9.Text = "Authentication"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(15, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Mode"
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.Color.White
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"Active Directory", "eyeShare", "Mixed Mode"})
        Me.ComboBox2.Location = New System.Drawing.Point(55, 23)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(167, 21)
        Me.ComboBox2.Sorted = True
        Me.ComboBox2.TabIndex = 27
        '
        'CustomPanel8
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel8.Appearance = Appearance11
        Appearance12.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel8.ContentAreaAppearance = Appearance12
        Me.CustomPanel8.Controls.Add(Me.SyncBtn)
        Me.CustomPanel8.Controls.Add(Me.TextBox15)
        Me.CustomPanel8.Controls.Add(Me.CheckBox24)
        Me.CustomPanel8.Controls.Add(Me.CheckBox34)
        Me.CustomPanel8.Controls.Add(Me.ComboBox3)
        Me.CustomPanel8.Controls.Add(Me.CheckBox9)
        Me.CustomPanel8.Controls.Add(Me.STime)
        Me.CustomPanel8.Controls.Add(Me.CheckBox33)
        Me.CustomPanel8.Controls.Add(Me.CheckBox30)
        Me.CustomPanel8.Controls.Add(Me.CheckBox29)
        Me.CustomPanel8.Controls.Add(Me.CheckBox28)
        Me.CustomPanel8.Controls.Add(Me.CheckBox27)
        Me.CustomPanel8.Controls.Add(Me.CheckBox26)
        Me.CustomPanel8.Controls.Add(Me.Label9)
        Me.CustomPanel8.Controls.Add(Me.TextBox17)
        Me.CustomPanel8.Controls.Add(Me.CheckBox22)
        Me.CustomPanel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel8.Location = New System.Drawing.Point(16, 269)
        Me.CustomPanel8.Name = "CustomPanel8"
        Me.CustomPanel8.Size = New System.Drawing.Size(791, 200)
        Me.CustomPanel8.TabIndex = 35
        Me.CustomPanel8.Text = "User Data Synchronization"
        '
        'SyncBtn
        '
        Me.SyncBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyncBtn.Location = New System.Drawing.Point(673, 150)
        Me.SyncBtn.Name = "SyncBtn"
        Me.SyncBtn.Size = New System.Drawing.Size(104, 23)
        Me.SyncBtn.TabIndex = 26
        Me.SyncBtn.Text = "Synchronize &Now"
        '
        'TextBox15
        '
        Me.TextBox15.BackColor = System.Drawing.Color.White
        Me.TextBox15.Location = New System.Drawing.Point(599, 111)
        Me.TextBox15.MaxLength = 1000
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(108, 20)
        Me.TextBox15.TabIndex = 25
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox24.ForeColor = System.Drawing.Color.Black
        Me.CheckBox24.Location = New System.Drawing.Point(473, 111)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(112, 17)
        Me.CheckBox24.TabIndex = 21
        Me.CheckBox24.Text = "Employee Number"
        Me.CheckBox24.UseVisualStyleBackColor = False
        '
        'CheckBox34
        '
        Me.CheckBox34.AutoSize = True
        Me.CheckBox34.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox34.ForeColor = System.Drawing.Color.Black
        Me.CheckBox34.Location = New System.Drawing.Point(23, 119)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(222, 17)
        Me.CheckBox34.TabIndex = 16
        Me.CheckBox34.Text = "Synchronize the user’s voice number with"
        Me.CheckBox34.UseVisualStyleBackColor = False
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.Color.White
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"Mobile Number", "Home Phone Number", "Work Phone Number"})
        Me.ComboBox3.Location = New System.Drawing.Point(246, 117)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(151, 21)
        Me.ComboBox3.TabIndex = 17
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox9.ForeColor = System.Drawing.Color.Black
        Me.CheckBox9.Location = New System.Drawing.Point(23, 82)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(218, 17)
        Me.CheckBox9.TabIndex = 15
        Me.CheckBox9.Text = "Update SMS number with mobile number"
        Me.CheckBox9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.CheckBox9.UseVisualStyleBackColor = False
        '
        'STime
        '
        Me.STime.CustomFormat = "HH:mm"
        Me.STime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.STime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.STime.Location = New System.Drawing.Point(302, 41)
        Me.STime.Name = "STime"
        Me.STime.ShowUpDown = True
        Me.STime.Size = New System.Drawing.Size(58, 20)
        Me.STime.TabIndex = 14
        Me.STime.Value = New Date(2008, 12, 16, 2, 0, 0, 0)
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox33.ForeColor = System.Drawing.Color.Black
        Me.CheckBox33.Location = New System.Drawing.Point(599, 88)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(92, 17)
        Me.CheckBox33.TabIndex = 24
        Me.CheckBox33.Text = "Email Address"
        Me.CheckBox33.UseVisualStyleBackColor = False
        '
        'CheckBox30
        '
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox30.ForeColor = System.Drawing.Color.Black
        Me.CheckBox30.Location = New System.Drawing.Point(599, 44)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(57, 17)
        Me.CheckBox30.TabIndex = 22
        Me.CheckBox30.Text = "Mobile"
        Me.CheckBox30.UseVisualStyleBackColor = False
        '
        'CheckBox29
        '
        Me.CheckBox29.AutoSize = True
        Me.CheckBox29.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox29.ForeColor = System.Drawing.Color.Black
        Me.CheckBox29.Location = New System.Drawing.Point(473, 88)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Size = New System.Drawing.Size(86, 17)
        Me.CheckBox29.TabIndex = 20
        Me.CheckBox29.Text = "Work Phone"
        Me.CheckBox29.UseVisualStyleBackColor = False
        '
        'CheckBox28
        '
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox28.ForeColor = System.Drawing.Color.Black
        Me.CheckBox28.Location = New System.Drawing.Point(473, 65)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(88, 17)
        Me.CheckBox28.TabIndex = 19
        Me.CheckBox28.Text = "Home Phone"
        Me.CheckBox28.UseVisualStyleBackColor = False
        '
        'CheckBox27
        '
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox27.ForeColor = System.Drawing.Color.Black
        Me.CheckBox27.Location = New System.Drawing.Point(599, 65)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(44, 17)
        Me.CheckBox27.TabIndex = 23
        Me.CheckBox27.Text = "Site"
        Me.CheckBox27.UseVisualStyleBackColor = False
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox26.ForeColor = System.Drawing.Color.Black
        Me.CheckBox26.Location = New System.Drawing.Point(473, 42)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(79, 17)
        Me.CheckBox26.TabIndex = 18
        Me.CheckBox26.Text = "Description"
        Me.CheckBox26.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(214, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "hours starting at"
        '
        'TextBox17
        '
        Me.TextBox17.BackColor = System.Drawing.Color.White
        Me.TextBox17.Location = New System.Drawing.Point(171, 41)
        Me.TextBox17.MaxLength = 3
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(37, 20)
        Me.TextBox17.TabIndex = 13
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CheckBox22.ForeColor = System.Drawing.Color.Black
        Me.CheckBox22.Location = New System.Drawing.Point(24, 44)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(141, 17)
        Me.CheckBox22.TabIndex = 12
        Me.CheckBox22.Text = "Synchronize users every"
        Me.CheckBox22.UseVisualStyleBackColor = False
        '
        'CustomPanel15
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel15.Appearance = Appearance13
        Appearance14.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel15.ContentAreaAppearance = Appearance14
        Me.CustomPanel15.Controls.Add(Me.ResetBtn)
        Me.CustomPanel15.Controls.Add(Me.ConnectBtn)
        Me.CustomPanel15.Controls.Add(Me.Label18)
        Me.CustomPanel15.Controls.Add(Me.ComboBox4)
        Me.CustomPanel15.Controls.Add(Me.Label17)
        Me.CustomPanel15.Controls.Add(Me.TextBox7)
        Me.CustomPanel15.Controls.Add(Me.TextBox16)
        Me.CustomPanel15.Controls.Add(Me.Label1)
        Me.CustomPanel15.Controls.Add(Me.Label16)
        Me.CustomPanel15.Controls.Add(Me.TextBox8)
        Me.CustomPanel15.Controls.Add(Me.Label3)
        Me.CustomPanel15.Controls.Add(Me.TextBox14)
        Me.CustomPanel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel15.Location = New System.Drawing.Point(16, 40)
        Me.CustomPanel15.Name = "CustomPanel15"
        Me.CustomPanel15.Size = New System.Drawing.Size(230, 222)
        Me.CustomPanel15.TabIndex = 29
        Me.CustomPanel15.Text = "Connection"
        '
        'ResetBtn
        '
        Me.ResetBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResetBtn.Location = New System.Drawing.Point(131, 185)
        Me.ResetBtn.Name = "ResetBtn"
        Me.ResetBtn.Size = New System.Drawing.Size(75, 23)
        Me.ResetBtn.TabIndex = 6
        Me.ResetBtn.Text = "&Reset"
        '
        'ConnectBtn
        '
        Me.ConnectBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectBtn.Location = New System.Drawing.Point(18, 185)
        Me.ConnectBtn.Name = "ConnectBtn"
        Me.ConnectBtn.Size = New System.Drawing.Size(75, 23)
        Me.ConnectBtn.TabIndex = 5
        Me.ConnectBtn.Text = "&Connect"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(15, 153)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 36
        Me.Label18.Text = "Mode"
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.Color.White
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"OUs", "Groups"})
        Me.ComboBox4.Location = New System.Drawing.Point(97, 150)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(109, 21)
        Me.ComboBox4.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(15, 93)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "User"
        '
        'TextBox7
        '
        Me.TextBox7.BackColor = System.Drawing.Color.White
        Me.TextBox7.Location = New System.Drawing.Point(97, 119)
        Me.TextBox7.MaxLength = 1000
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox7.Size = New System.Drawing.Size(109, 20)
        Me.TextBox7.TabIndex = 3
        '
        'TextBox16
        '
        Me.TextBox16.BackColor = System.Drawing.Color.White
        Me.TextBox16.Location = New System.Drawing.Point(97, 61)
        Me.TextBox16.MaxLength = 100
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(109, 20)
        Me.TextBox16.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(15, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Domain name"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(15, 119)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Password"
        '
        'TextBox8
        '
        Me.TextBox8.BackColor = System.Drawing.Color.White
        Me.TextBox8.Location = New System.Drawing.Point(97, 90)
        Me.TextBox8.MaxLength = 1000
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(109, 20)
        Me.TextBox8.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(15, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "AD Server "
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = System.Drawing.Color.White
        Me.TextBox14.Location = New System.Drawing.Point(97, 32)
        Me.TextBox14.MaxLength = 1000
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(109, 20)
        Me.TextBox14.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.UltraButton2)
        Me.UltraTabPageControl2.Controls.Add(Me.CustomPanel7)
        Me.UltraTabPageControl2.Controls.Add(Me.CustomPanel6)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1007, 597)
        '
        'UltraButton2
        '
        Me.UltraButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraButton2.Location = New System.Drawing.Point(16, 543)
        Me.UltraButton2.Name = "UltraButton2"
        Me.UltraButton2.Size = New System.Drawing.Size(100, 23)
        Me.UltraButton2.TabIndex = 57
        Me.UltraButton2.Text = "&Save Settings"
        '
        'CustomPanel7
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel7.Appearance = Appearance15
        Appearance16.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel7.ContentAreaAppearance = Appearance16
        Me.CustomPanel7.Controls.Add(Me.Label34)
        Me.CustomPanel7.Controls.Add(Me.Label35)
        Me.CustomPanel7.Controls.Add(Me.TextBox6)
        Me.CustomPanel7.Controls.Add(Me.ShiftManagementURL)
        Me.CustomPanel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel7.Location = New System.Drawing.Point(16, 325)
        Me.CustomPanel7.Name = "CustomPanel7"
        Me.CustomPanel7.Size = New System.Drawing.Size(791, 75)
        Me.CustomPanel7.TabIndex = 56
        Me.CustomPanel7.Text = "eyeShare Shift Management"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(15, 35)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(118, 13)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "Shift Management URL"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(15, 218)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(53, 13)
        Me.Label35.TabIndex = 25
        Me.Label35.Text = "Password"
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.White
        Me.TextBox6.Location = New System.Drawing.Point(152, 186)
        Me.TextBox6.MaxLength = 1000
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(183, 20)
        Me.TextBox6.TabIndex = 27
        '
        'ShiftManagementURL
        '
        Me.ShiftManagementURL.BackColor = System.Drawing.Color.White
        Me.ShiftManagementURL.Location = New System.Drawing.Point(152, 32)
        Me.ShiftManagementURL.MaxLength = 1000
        Me.ShiftManagementURL.Name = "ShiftManagementURL"
        Me.ShiftManagementURL.Size = New System.Drawing.Size(600, 20)
        Me.ShiftManagementURL.TabIndex = 6
        '
        'CustomPanel6
        '
        Appearance17.BackColor = System.Drawing.Color.Transparent
        Me.CustomPanel6.Appearance = Appearance17
        Appearance18.BorderColor = System.Drawing.Color.DimGray
        Me.CustomPanel6.ContentAreaAppearance = Appearance18
        Me.CustomPanel6.Controls.Add(Me.ReportInstanceName)
        Me.CustomPanel6.Controls.Add(Me.Label29)
        Me.CustomPanel6.Controls.Add(Me.ReportServerDomain)
        Me.CustomPanel6.Controls.Add(Me.Label11)
        Me.CustomPanel6.Controls.Add(Me.Label13)
        Me.CustomPanel6.Controls.Add(Me.ReportServerWebService)
        Me.CustomPanel6.Controls.Add(Me.ReportServerPassword)
        Me.CustomPanel6.Controls.Add(Me.Label14)
        Me.CustomPanel6.Controls.Add(Me.Label15)
        Me.CustomPanel6.Controls.Add(Me.ReportServerUser)
        Me.CustomPanel6.Controls.Add(Me.Label19)
        Me.CustomPanel6.Controls.Add(Me.ReportServerURL)
        Me.CustomPanel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomPanel6.Location = New System.Drawing.Point(16, 40)
        Me.CustomPanel6.Name = "CustomPanel6"
        Me.CustomPanel6.Size = New System.Drawing.Size(791, 257)
        Me.CustomPanel6.TabIndex = 53
        Me.CustomPanel6.Text = "eyeShare Reporting Services"
        '
        'ReportInstanceName
        '
        Me.ReportInstanceName.BackColor = System.Drawing.Color.White
        Me.ReportInstanceName.Location = New System.Drawing.Point(152, 124)
        Me.ReportInstanceName.MaxLength = 1000
        Me.ReportInstanceName.Name = "ReportInstanceName"
        Me.ReportInstanceName.Size = New System.Drawing.Size(183, 20)
        Me.ReportInstanceName.TabIndex = 2
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(15, 124)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 13)
        Me.Label29.TabIndex = 39
        Me.Label29.Text = "Instance name"
        '
        'ReportServerDomain
        '
        Me.ReportServerDomain.BackColor = System.Drawing.Color.White
        Me.ReportServerDomain.Location = New System.Drawing.Point(152, 155)
        Me.ReportServerDomain.MaxLength = 1000
        Me.ReportServerDomain.Name = "ReportServerDomain"
        Me.ReportServerDomain.Size = New System.Drawing.Size(183, 20)
        Me.ReportServerDomain.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(15, 158)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Domain"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(15, 189)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "User"
        '
        'ReportServerWebService
        '
        Me.ReportServerWebService.BackColor = System.Drawing.Color.White
        Me.ReportServerWebService.Location = New System.Drawing.Point(152, 61)
        Me.ReportServerWebService.MaxLength = 1000
        Me.ReportServerWebService.Name = "ReportServerWebService"
        Me.ReportServerWebService.Size = New System.Drawing.Size(600, 20)
        Me.ReportServerWebService.TabIndex = 1
        '
        'ReportServerPassword
        '
        Me.ReportServerPassword.BackColor = System.Drawing.Color.White
        Me.ReportServerPassword.Location = New System.Drawing.Point(152, 215)
        Me.ReportServerPassword.MaxLength = 1000
        Me.ReportServerPassword.Name = "ReportServerPassword"
        Me.ReportServerPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ReportServerPassword.Size = New System.Drawing.Size(183, 20)
        Me.ReportServerPassword.TabIndex = 5
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(15, 35)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Report server URL"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(15, 218)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "Password"
        '
        'ReportServerUser
        '
        Me.ReportServerUser.BackColor = System.Drawing.Color.White
        Me.ReportServerUser.Location = New System.Drawing.Point(152, 186)
        Me.ReportServerUser.MaxLength = 1000
        Me.ReportServerUser.Name = "ReportServerUser"
        Me.ReportServerUser.Size = New System.Drawing.Size(183, 20)
        Me.ReportServerUser.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(15, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(131, 13)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Report server web service"
        '
        'ReportServerURL
        '
        Me.ReportServerURL.BackColor = System.Drawing.Color.White
        Me.ReportServerURL.Location = New System.Drawing.Point(152, 32)
        Me.ReportServerURL.MaxLength = 1000
        Me.ReportServerURL.Name = "ReportServerURL"
        Me.ReportServerURL.Size = New System.Drawing.Size(600, 20)
        Me.ReportServerURL.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraButton3)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupPanel1)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupPanel2)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1007, 597)
        '
        'UltraButton3
        '
        Me.UltraButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraButton3.Location = New System.Drawing.Point(16, 543)
        Me.UltraButton3.Name = "UltraButton3"
        Me.UltraButton3.Size = New System.Drawing.Size(100, 23)
        Me.UltraButton3.TabIndex = 53
        Me.UltraButton3.Text = "&Save Settings"
        '
        'GroupPanel1
        '
        Appearance19.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.Appearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.DimGray
        Me.GroupPanel1.ContentAreaAppearance = Appearance20
        Me.GroupPanel1.Controls.Add(Me.UpmsgTxt2)
        Me.GroupPanel1.Controls.Add(Me.DownMsgTxt2)
        Me.GroupPanel1.Controls.Add(Me.Label2)
        Me.GroupPanel1.Controls.Add(Me.UpTimeCmb2)
        Me.GroupPanel1.Controls.Add(Me.Label8)
        Me.GroupPanel1.Controls.Add(Me.Label10)
        Me.GroupPanel1.Controls.Add(Me.Label12)
        Me.GroupPanel1.Controls.Add(Me.ReportsChb2)
        Me.GroupPanel1.Controls.Add(Me.Label20)
        Me.GroupPanel1.Controls.Add(Me.MaxAlertCmb2)
        Me.GroupPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupPanel1.Location = New System.Drawing.Point(14, 200)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(791, 120)
        Me.GroupPanel1.TabIndex = 41
        Me.GroupPanel1.Text = "Server"
        '
        'UpmsgTxt2
        '
        Me.UpmsgTxt2.BackColor = System.Drawing.Color.White
        Me.UpmsgTxt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpmsgTxt2.Location = New System.Drawing.Point(311, 56)
        Me.UpmsgTxt2.MaxLength = 200
        Me.UpmsgTxt2.Name = "UpmsgTxt2"
        Me.UpmsgTxt2.Size = New System.Drawing.Size(440, 20)
        Me.UpmsgTxt2.TabIndex = 8
        '
        'DownMsgTxt2
        '
        Me.DownMsgTxt2.BackColor = System.Drawing.Color.White
        Me.DownMsgTxt2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DownMsgTxt2.Location = New System.Drawing.Point(311, 27)
        Me.DownMsgTxt2.MaxLength = 200
        Me.DownMsgTxt2.Name = "DownMsgTxt2"
        Me.DownMsgTxt2.Size = New System.Drawing.Size(440, 20)
        Me.DownMsgTxt2.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(209, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "UP Message"
        '
        'UpTimeCmb2
        '
        Me.UpTimeCmb2.BackColor = System.Drawing.Color.White
        Me.UpTimeCmb2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UpTimeCmb2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.UpTimeCmb2.FormattingEnabled = True
        Me.UpTimeCmb2.Items.AddRange(New Object() {"30", "60", "90", "120", "150", "180", "210", "240", "270", "300", "330", "360", "390", "420", "450", "480", "510", "540", "570", "600", "630", "660", "690", "720", "750", "780", "810", "840", "870", "900", "930", "960", "990", "1020", "1050", "1080", "1110", "1140", "1170", "1200"})
        Me.UpTimeCmb2.Location = New System.Drawing.Point(95, 28)
        Me.UpTimeCmb2.Name = "UpTimeCmb2"
        Me.UpTimeCmb2.Size = New System.Drawing.Size(65, 21)
        Me.UpTimeCmb2.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(209, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Down Message"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(10, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "UPTime"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(165, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Sec"
        '
        'ReportsChb2
        '
        Me.ReportsChb2.AutoSize = True
        Me.ReportsChb2.BackColor = System.Drawing.Color.Transparent
        Me.ReportsChb2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReportsChb2.ForeColor = System.Drawing.Color.Black
        Me.ReportsChb2.Location = New System.Drawing.Point(13, 85)
        Me.ReportsChb2.Name = "ReportsChb2"
        Me.ReportsChb2.Size = New System.Drawing.Size(102, 17)
        Me.ReportsChb2.TabIndex = 9
        Me.ReportsChb2.Text = "Report Success"
        Me.ReportsChb2.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(10, 56)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 13)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "Max Alerts"
        '
        'MaxAlertCmb2
        '
        Me.MaxAlertCmb2.BackColor = System.Drawing.Color.White
        Me.MaxAlertCmb2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MaxAlertCmb2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.MaxAlertCmb2.FormattingEnabled = True
        Me.MaxAlertCmb2.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "Unlimited"})
        Me.MaxAlertCmb2.Location = New System.Drawing.Point(95, 53)
        Me.MaxAlertCmb2.Name = "MaxAlertCmb2"
        Me.MaxAlertCmb2.Size = New System.Drawing.Size(96, 21)
        Me.MaxAlertCmb2.TabIndex = 7
        '
        'GroupPanel2
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.Appearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.DimGray
        Me.GroupPanel2.ContentAreaAppearance = Appearance22
        Me.GroupPanel2.Controls.Add(Me.UpmsgTxt1)
        Me.GroupPanel2.Controls.Add(Me.DownMsgTxt1)
        Me.GroupPanel2.Controls.Add(Me.Label21)
        Me.GroupPanel2.Controls.Add(Me.UpTimeCmb)
        Me.GroupPanel2.Controls.Add(Me.Label22)
        Me.GroupPanel2.Controls.Add(Me.Label23)
        Me.GroupPanel2.Controls.Add(Me.Label24)
        Me.GroupPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupPanel2.Location = New System.Drawing.Point(14, 40)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(791, 120)
        Me.GroupPanel2.TabIndex = 40
        Me.GroupPanel2.Text = "Modules"
        '
        'UpmsgTxt1
        '
        Me.UpmsgTxt1.BackColor = System.Drawing.Color.White
        Me.UpmsgTxt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UpmsgTxt1.Location = New System.Drawing.Point(311, 60)
        Me.UpmsgTxt1.MaxLength = 200
        Me.UpmsgTxt1.Name = "UpmsgTxt1"
        Me.UpmsgTxt1.Size = New System.Drawing.Size(440, 20)
        Me.UpmsgTxt1.TabIndex = 3
        '
        'DownMsgTxt1
        '
        Me.DownMsgTxt1.BackColor = System.Drawing.Color.White
        Me.DownMsgTxt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DownMsgTxt1.Location = New System.Drawing.Point(311, 32)
        Me.DownMsgTxt1.MaxLength = 200
        Me.DownMsgTxt1.Name = "DownMsgTxt1"
        Me.DownMsgTxt1.Size = New System.Drawing.Size(440, 20)
        Me.DownMsgTxt1.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(209, 63)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(68, 13)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "UP Message"
        '
        'UpTimeCmb
        '
        Me.UpTimeCmb.BackColor = System.Drawing.Color.White
        Me.UpTimeCmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UpTimeCmb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.UpTimeCmb.FormattingEnabled = True
        Me.UpTimeCmb.Items.AddRange(New Object() {"30", "60", "90", "120", "150", "180", "210", "240", "270", "300", "330", "360", "390", "420", "450", "480", "510", "540", "570", "600", "630", "660", "690", "720", "750", "780", "810", "840", "870", "900", "930", "960", "990", "1020", "1050", "1080", "1110", "1140", "1170", "1200"})
        Me.UpTimeCmb.Location = New System.Drawing.Point(95, 32)
        Me.UpTimeCmb.Name = "UpTimeCmb"
        Me.UpTimeCmb.Size = New System.Drawing.Size(65, 21)
        Me.UpTimeCmb.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(209, 35)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(81, 13)
        Me.Label22.TabIndex = 6
        Me.Label22.Text = "Down Message"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(10, 35)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(45, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "UPTime"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(165, 35)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(26, 13)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Sec"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.UltraGroupBox2)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1007, 597)
        '
        'UltraGroupBox2
        '
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Appearance23.BorderColor = System.Drawing.Color.Black
        Appearance23.BorderColor2 = System.Drawing.Color.Black
        Appearance23.BorderColor3DBase = System.Drawing.Color.Black
        Appearance23.ForeColor = System.Drawing.Color.Black
        Me.UltraGroupBox2.Appearance = Appearance23
        Appearance24.BorderColor = System.Drawing.Color.DimGray
        Me.UltraGroupBox2.ContentAreaAppearance = Appearance24
        Me.UltraGroupBox2.Controls.Add(Me.Label28)
        Me.UltraGroupBox2.Controls.Add(Me.ProductNumberTxt)
        Me.UltraGroupBox2.Controls.Add(Me.BrowseBtn)
        Me.UltraGroupBox2.Controls.Add(Me.InstallBtn)
        Me.UltraGroupBox2.Controls.Add(Me.LicensePathTxt)
        Me.UltraGroupBox2.Controls.Add(Me.Label30)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(39, 119)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(583, 142)
        Me.UltraGroupBox2.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(18, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 13)
        Me.Label28.TabIndex = 44
        Me.Label28.Text = "Product Key"
        '
        'ProductNumberTxt
        '
        Me.ProductNumberTxt.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.ProductNumberTxt.Location = New System.Drawing.Point(96, 18)
        Me.ProductNumberTxt.Name = "ProductNumberTxt"
        Me.ProductNumberTxt.Size = New System.Drawing.Size(370, 21)
        Me.ProductNumberTxt.TabIndex = 0
        '
        'BrowseBtn
        '
        Me.BrowseBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonMenuButton
        Me.BrowseBtn.Location = New System.Drawing.Point(472, 54)
        Me.BrowseBtn.Name = "BrowseBtn"
        Me.BrowseBtn.Size = New System.Drawing.Size(91, 23)
        Me.BrowseBtn.TabIndex = 2
        Me.BrowseBtn.Text = "&Browse"
        '
        'InstallBtn
        '
        Me.InstallBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonMenuButton
        Me.InstallBtn.Location = New System.Drawing.Point(240, 93)
        Me.InstallBtn.Name = "InstallBtn"
        Me.InstallBtn.Size = New System.Drawing.Size(91, 23)
        Me.InstallBtn.TabIndex = 3
        Me.InstallBtn.Text = "&Install License"
        '
        'LicensePathTxt
        '
        Me.LicensePathTxt.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.LicensePathTxt.Location = New System.Drawing.Point(96, 55)
        Me.LicensePathTxt.Name = "LicensePathTxt"
        Me.LicensePathTxt.Size = New System.Drawing.Size(370, 21)
        Me.LicensePathTxt.TabIndex = 1
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(18, 60)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(63, 13)
        Me.Label30.TabIndex = 45
        Me.Label30.Text = "License File"
        '
        'UltraGroupBox1
        '
        Appearance25.BackColor = System.Drawing.Color.Silver
        Appearance25.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(81, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(81, Byte), Integer))
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance25.BorderColor = System.Drawing.Color.MidnightBlue
        Me.UltraGroupBox1.Appearance = Appearance25
        Me.UltraGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.SolidRaisedInner
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(1011, 31)
        Me.UltraGroupBox1.TabIndex = 13
        '
        'UltraLabel1
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Appearance26.ForeColor = System.Drawing.Color.White
        Appearance26.TextHAlignAsString = "Left"
        Appearance26.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance26
        Me.UltraLabel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(3, 0)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(211, 28)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Settings"
        '
        'BackPanel
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Appearance27.BackColor2 = System.Drawing.Color.WhiteSmoke
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.BackPanel.Appearance = Appearance27
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.SolidOutsetInner
        Me.BackPanel.Controls.Add(Me.UltraTabControl1)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 31)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(1011, 619)
        Me.BackPanel.TabIndex = 56
        '
        'UltraTabControl1
        '
        Appearance28.FontData.BoldAsString = "False"
        Appearance28.ForeColor = System.Drawing.Color.Black
        Me.UltraTabControl1.ActiveTabAppearance = Appearance28
        Appearance29.BackColor = System.Drawing.Color.DarkGray
        Appearance29.BackColor2 = System.Drawing.Color.WhiteSmoke
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.ForeColor = System.Drawing.Color.Black
        Me.UltraTabControl1.Appearance = Appearance29
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(1, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.UltraTabControl1.Size = New System.Drawing.Size(1009, 618)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Appearance30.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance30.BackColor2 = System.Drawing.Color.DarkGray
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.BorderColor = System.Drawing.Color.WhiteSmoke
        Appearance30.BorderColor2 = System.Drawing.Color.DarkGray
        Me.UltraTabControl1.TabHeaderAreaAppearance = Appearance30
        Me.UltraTabControl1.TabIndex = 61
        Appearance31.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance31.BackColor2 = System.Drawing.Color.DarkGray
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.UltraTabControl1.TabListButtonAppearance = Appearance31
        UltraTab1.TabPage = Me.UltraTabPageControl3
        UltraTab1.Text = "General"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Active Directory"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        UltraTab3.Text = "Web Services"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Monitoring"
        Appearance32.ImageBackgroundAlpha = Infragistics.Win.Alpha.Opaque
        Appearance32.ImageBackgroundOrigin = Infragistics.Win.ImageBackgroundOrigin.Form
        Appearance32.ImageBackgroundStretchMargins = New Infragistics.Win.ImageBackgroundStretchMargins(18, 22, 24, 16)
        Appearance32.ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
        UltraTab5.ClientAreaAppearance = Appearance32
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "License"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(515, 152)
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(1007, 597)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ChkAutomaticUpdates
        '
        Me.ChkAutomaticUpdates.AutoSize = True
        Me.ChkAutomaticUpdates.BackColor = System.Drawing.Color.Transparent
        Me.ChkAutomaticUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChkAutomaticUpdates.ForeColor = System.Drawing.Color.Black
        Me.ChkAutomaticUpdates.Location = New System.Drawing.Point(16, 113)
        Me.ChkAutomaticUpdates.Name = "ChkAutomaticUpdates"
        Me.ChkAutomaticUpdates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAutomaticUpdates.Size = New System.Drawing.Size(262, 17)
        Me.ChkAutomaticUpdates.TabIndex = 52
        Me.ChkAutomaticUpdates.Text = "Automatically check for eyeShare version updates"
        Me.ChkAutomaticUpdates.UseVisualStyleBackColor = False
        '
        'SettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.BackPanel)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Name = "SettingsControl"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(1011, 650)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.CustomPanel12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel12.ResumeLayout(False)
        Me.CustomPanel12.PerformLayout()
        CType(Me.CustomPanel10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel10.ResumeLayout(False)
        Me.CustomPanel10.PerformLayout()
        CType(Me.CustomPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel4.ResumeLayout(False)
        Me.CustomPanel4.PerformLayout()
        CType(Me.ComboBoxAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.CustomPanel16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel16.ResumeLayout(False)
        Me.CustomPanel16.PerformLayout()
        CType(Me.UltraComboEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomPanel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel9.ResumeLayout(False)
        Me.CustomPanel9.PerformLayout()
        CType(Me.CustomPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel8.ResumeLayout(False)
        Me.CustomPanel8.PerformLayout()
        CType(Me.CustomPanel15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel15.ResumeLayout(False)
        Me.CustomPanel15.PerformLayout()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.CustomPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel7.ResumeLayout(False)
        Me.CustomPanel7.PerformLayout()
        CType(Me.CustomPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CustomPanel6.ResumeLayout(False)
        Me.CustomPanel6.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.GroupPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        CType(Me.GroupPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.ProductNumberTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LicensePathTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
