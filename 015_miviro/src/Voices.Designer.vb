<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Voices
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Voices))
        Me.BackPanel = New Infragistics.Win.Misc.UltraGroupBox
        Me.SpectrumViewCtrl1 = New TAPIEx.SpectrumViewNet.SpectrumViewCtrl
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CBOutputs = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.CBInputs = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.LoadBtn = New Infragistics.Win.Misc.UltraButton
        Me.PlayBtn = New Infragistics.Win.Misc.UltraButton
        Me.StopBtn = New Infragistics.Win.Misc.UltraButton
        Me.StartBtn = New Infragistics.Win.Misc.UltraButton
        Me.UltraProgressBar1 = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.DescText = New System.Windows.Forms.TextBox
        Me.NameText = New System.Windows.Forms.TextBox
        Me.CancelBtn = New Infragistics.Win.Misc.UltraButton
        Me.OKBtn = New Infragistics.Win.Misc.UltraButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.WaveExCtrl1 = New TAPIEx.WaveExNet.WaveExControl
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackPanel.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.CBOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CBInputs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BackPanel
        '
        Me.BackPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangular
        Me.BackPanel.Controls.Add(Me.SpectrumViewCtrl1)
        Me.BackPanel.Controls.Add(Me.Frame3)
        Me.BackPanel.Controls.Add(Me.LoadBtn)
        Me.BackPanel.Controls.Add(Me.PlayBtn)
        Me.BackPanel.Controls.Add(Me.StopBtn)
        Me.BackPanel.Controls.Add(Me.StartBtn)
        Me.BackPanel.Controls.Add(Me.UltraProgressBar1)
        Me.BackPanel.Controls.Add(Me.DescText)
        Me.BackPanel.Controls.Add(Me.NameText)
        Me.BackPanel.Controls.Add(Me.CancelBtn)
        Me.BackPanel.Controls.Add(Me.OKBtn)
        Me.BackPanel.Controls.Add(Me.Label3)
        Me.BackPanel.Controls.Add(Me.Label8)
        Me.BackPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackPanel.Location = New System.Drawing.Point(0, 0)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(507, 453)
        Me.BackPanel.TabIndex = 9
        '
        'SpectrumViewCtrl1
        '
        Me.SpectrumViewCtrl1.AreaColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.SpectrumViewCtrl1.BackColor = System.Drawing.Color.Black
        Me.SpectrumViewCtrl1.BitsPerSample = 16
        Me.SpectrumViewCtrl1.Channel = TAPIEx.SpectrumViewNet.CHANNEL_OPT.MONO
        Me.SpectrumViewCtrl1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(81, Byte), Integer))
        Me.SpectrumViewCtrl1.GraphDisplayOption = TAPIEx.SpectrumViewNet.GRAPY_DISPLAY.SPECTRUM_BAWL
        Me.SpectrumViewCtrl1.IndicatorRange = TAPIEx.SpectrumViewNet.INDICATOR_RANGE.RANGE_SHORT
        Me.SpectrumViewCtrl1.LineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SpectrumViewCtrl1.Location = New System.Drawing.Point(90, 242)
        Me.SpectrumViewCtrl1.Name = "SpectrumViewCtrl1"
        Me.SpectrumViewCtrl1.SampleRate = 8000
        Me.SpectrumViewCtrl1.Size = New System.Drawing.Size(387, 130)
        Me.SpectrumViewCtrl1.TabIndex = 65
        Me.SpectrumViewCtrl1.Text = "SpectrumViewCtrl1"
        Me.SpectrumViewCtrl1.TextColor = System.Drawing.Color.White
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.Label2)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Controls.Add(Me.CBOutputs)
        Me.Frame3.Controls.Add(Me.CBInputs)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(27, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(450, 81)
        Me.Frame3.TabIndex = 64
        Me.Frame3.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "Output Device:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Input Device:"
        '
        'CBOutputs
        '
        Me.CBOutputs.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CBOutputs.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.CBOutputs.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CBOutputs.Location = New System.Drawing.Point(100, 44)
        Me.CBOutputs.Name = "CBOutputs"
        Me.CBOutputs.Size = New System.Drawing.Size(325, 21)
        Me.CBOutputs.TabIndex = 62
        '
        'CBInputs
        '
        Me.CBInputs.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.CBInputs.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.VisualStudio2005
        Me.CBInputs.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.CBInputs.Location = New System.Drawing.Point(100, 16)
        Me.CBInputs.Name = "CBInputs"
        Me.CBInputs.Size = New System.Drawing.Size(325, 21)
        Me.CBInputs.TabIndex = 61
        '
        'LoadBtn
        '
        Me.LoadBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.LoadBtn.Location = New System.Drawing.Point(90, 378)
        Me.LoadBtn.Name = "LoadBtn"
        Me.LoadBtn.Size = New System.Drawing.Size(99, 23)
        Me.LoadBtn.TabIndex = 5
        Me.LoadBtn.Text = "&Load Recording"
        '
        'PlayBtn
        '
        Me.PlayBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.PlayBtn.Location = New System.Drawing.Point(378, 184)
        Me.PlayBtn.Name = "PlayBtn"
        Me.PlayBtn.Size = New System.Drawing.Size(99, 23)
        Me.PlayBtn.TabIndex = 4
        Me.PlayBtn.Text = "&Play Recording"
        '
        'StopBtn
        '
        Me.StopBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.StopBtn.Location = New System.Drawing.Point(238, 184)
        Me.StopBtn.Name = "StopBtn"
        Me.StopBtn.Size = New System.Drawing.Size(99, 23)
        Me.StopBtn.TabIndex = 3
        Me.StopBtn.Text = "S&top Recording"
        '
        'StartBtn
        '
        Me.StartBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.StartBtn.Location = New System.Drawing.Point(90, 184)
        Me.StartBtn.Name = "StartBtn"
        Me.StartBtn.Size = New System.Drawing.Size(99, 23)
        Me.StartBtn.TabIndex = 2
        Me.StartBtn.Text = "&Start Recording"
        '
        'UltraProgressBar1
        '
        Me.UltraProgressBar1.Location = New System.Drawing.Point(90, 213)
        Me.UltraProgressBar1.Name = "UltraProgressBar1"
        Me.UltraProgressBar1.Size = New System.Drawing.Size(387, 23)
        Me.UltraProgressBar1.TabIndex = 59
        Me.UltraProgressBar1.Text = "[Formatted]"
        '
        'DescText
        '
        Me.DescText.BackColor = System.Drawing.Color.White
        Me.DescText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DescText.Location = New System.Drawing.Point(90, 147)
        Me.DescText.MaxLength = 1000
        Me.DescText.Name = "DescText"
        Me.DescText.Size = New System.Drawing.Size(387, 20)
        Me.DescText.TabIndex = 1
        '
        'NameText
        '
        Me.NameText.BackColor = System.Drawing.Color.White
        Me.NameText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.NameText.Location = New System.Drawing.Point(90, 119)
        Me.NameText.MaxLength = 50
        Me.NameText.Name = "NameText"
        Me.NameText.Size = New System.Drawing.Size(387, 20)
        Me.NameText.TabIndex = 0
        '
        'CancelBtn
        '
        Me.CancelBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.Location = New System.Drawing.Point(321, 408)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 23)
        Me.CancelBtn.TabIndex = 6
        Me.CancelBtn.Text = "&Cancel"
        '
        'OKBtn
        '
        Me.OKBtn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        Me.OKBtn.Location = New System.Drawing.Point(402, 408)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.Size = New System.Drawing.Size(75, 23)
        Me.OKBtn.TabIndex = 7
        Me.OKBtn.Text = "&OK"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(24, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Description"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(24, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "Name"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'WaveExCtrl1
        '
        Me.WaveExCtrl1.AboutLicenseKey = "YOUR-WAVEEX-LICENSE-KEY"
        Me.WaveExCtrl1.Amplification = 0!
        Me.WaveExCtrl1.PlayBufferLength = 0
        Me.WaveExCtrl1.PlayFormatID = "01000100401F0000803E0000020010000000"
        Me.WaveExCtrl1.PlayPaused = False
        Me.WaveExCtrl1.PlayPosition = 0
        Me.WaveExCtrl1.PlayVolume = -1610637313
        Me.WaveExCtrl1.RecordBufferLength = 0
        Me.WaveExCtrl1.RecordFormatID = "01000100401F0000803E0000020010000000"
        Me.WaveExCtrl1.RecordPaused = False
        Me.WaveExCtrl1.RecordTimeOut = 0
        Me.WaveExCtrl1.SynchronizeEvents = False
        Me.WaveExCtrl1.WaveInDevice = "[WAVE_MAPPER]"
        Me.WaveExCtrl1.WaveInDeviceID = -1
        Me.WaveExCtrl1.WaveOutDevice = "[WAVE_MAPPER]"
        Me.WaveExCtrl1.WaveOutDeviceID = -1
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Voices
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(507, 453)
        Me.Controls.Add(Me.BackPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Voices"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Message Recording"
        CType(Me.BackPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackPanel.ResumeLayout(False)
        Me.BackPanel.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        CType(Me.CBOutputs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CBInputs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackPanel As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CancelBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OKBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents DescText As System.Windows.Forms.TextBox
    Friend WithEvents NameText As System.Windows.Forms.TextBox
    Friend WithEvents PlayBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StopBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StartBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraProgressBar1 As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents WaveExCtrl1 As TAPIEx.WaveExNet.WaveExControl
    Friend WithEvents LoadBtn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CBOutputs As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CBInputs As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents SpectrumViewCtrl1 As TAPIEx.SpectrumViewNet.SpectrumViewCtrl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
