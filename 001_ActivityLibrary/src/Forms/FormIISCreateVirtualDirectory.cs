/*
 * Edits the settings of a CreateVirtualDirectory activity in a dialog. The constructor sets the
 * starting state of the controls. Load copies the activity's values into the controls through the
 * wrapper properties. OK validates the input, clears the settings of the content source that was
 * not chosen, writes every property back to the activity and closes the form. The wrapper
 * properties are the only link between controls and activity values: the content source is stored
 * as 1 or 2 from the radio buttons, and the script and executable flags both come from one combo
 * box index. Validation reports a problem by throwing, and the OK handler turns that into an error
 * box and an invalid activity.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary.Forms
{
    public class FormIISCreateVirtualDirectory : FormBaseWithTimeout, IValidatble
    {
        /// <summary>
        /// The activity being edited. It is read in Load and written only in btnOk_Click, after
        /// validation passes.
        /// </summary>
        private CreateVirtualDirectory m_activity;

        public FormIISCreateVirtualDirectory(CreateVirtualDirectory activity)
        {
            m_activity = activity;
            InitializeComponent();

            // The designer leaves both checkboxes unchecked, which raises no CheckedChanged event,
            // so the handlers are called directly to start the name boxes empty and disabled.
            cbAppPool_CheckedChanged(this, EventArgs.Empty);
            cbCreateApp_CheckedChanged(this, EventArgs.Empty);

            // This starts the combo box at "None". Load runs later and may raise it through the
            // IsScripts and IsExecutables setters.
            comboExecutePermission.SelectedIndex = 0;
        }

        /// <summary>
        /// The order of these assignments matters. IsScripts must come before IsExecutables: with
        /// both true, IsScripts sets index 1 and IsExecutables then sets 2, and with IsScripts
        /// false and IsExecutables true, index 0 becomes 2. Each checkbox is also set before its
        /// name, so an unchecked-to-checked change enables the text box before the name is put in
        /// it.
        /// </summary>
        private void FormIISCreateVirtualDirectory_Load(object sender, EventArgs e)
        {
            ActivityTimeout = m_activity.Timeout;
            UserName = m_activity.UserName;
            Password = m_activity.Password;
            HostName = m_activity.HostName;
            WebsiteName = m_activity.WebsiteName;
            VDName = m_activity.VDName;
            ContentSource = m_activity.ContentSource;
            VDPath = m_activity.VDPath;
            IsRead = m_activity.IsRead;
            IsWrite = m_activity.IsWrite;
            IsBrowseDir = m_activity.IsBrowseDir;
            RedirectURL = m_activity.RedirectURL;
            IsRedirExact = m_activity.IsRedirExact;
            IsRedirChild = m_activity.IsRedirChild;
            IsRedirPermanent = m_activity.IsRedirPermanent;
            IsScripts = m_activity.IsScripts;
            IsExecutables = m_activity.IsExecutables;
            IsCreateApplication = m_activity.IsCreateApplication;
            ApplicationName = m_activity.ApplicationName;
            IsCustomAppPool = m_activity.IsCustomAppPool;
            AppPoolName = m_activity.AppPoolName;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate returns true or throws at the first missing field. A throw goes to the
                // catch, which marks the activity invalid and leaves the dialog open with the
                // error shown.
                m_activity.IsValid = ((IValidatble)this).Validate();
                if (m_activity.IsValid)
                {
                    // This clears the settings of the source that was not chosen, so the activity
                    // does not keep them. For example, ContentSource 2 resets read, write, browse
                    // and the local path. A value of -1 (neither radio button checked) clears
                    // nothing.
                    switch (ContentSource)
                    {
                        case 1:
                            IsRedirChild = false;
                            IsRedirExact = false;
                            IsRedirPermanent = false;
                            RedirectURL = string.Empty;
                            break;
                        case 2:
                            IsRead = false;
                            IsWrite = false;
                            IsBrowseDir = false;
                            VDPath = string.Empty;
                            break;
                    }

                    m_activity.Timeout = ActivityTimeout;
                    // TimeInSeconds is the same timeout as a number of seconds. For example, a
                    // two-minute timeout gives 120.
                    m_activity.TimeInSeconds = ActivityTimeout.TotalSeconds;
                    m_activity.UserName = UserName;
                    m_activity.Password = Password;
                    m_activity.HostName = HostName;
                    m_activity.WebsiteName = WebsiteName;
                    m_activity.VDName = VDName;
                    m_activity.ContentSource = ContentSource;
                    m_activity.VDPath = VDPath;
                    m_activity.IsRead = IsRead;
                    m_activity.IsWrite = IsWrite;
                    m_activity.IsBrowseDir = IsBrowseDir;
                    m_activity.RedirectURL = RedirectURL;
                    m_activity.IsRedirExact = IsRedirExact;
                    m_activity.IsRedirChild = IsRedirChild;
                    m_activity.IsRedirPermanent = IsRedirPermanent;
                    // This is read after the redirect flags and URL were cleared for a content
                    // directory, so in that case it yields an empty string.
                    m_activity.RedirectURLWithParams = RedirectURLWithParams;
                    m_activity.IsScripts = IsScripts;
                    m_activity.IsExecutables = IsExecutables;
                    m_activity.IsCreateApplication = IsCreateApplication;
                    m_activity.ApplicationName = ApplicationName;
                    m_activity.IsCustomAppPool = IsCustomAppPool;
                    m_activity.AppPoolName = AppPoolName;

                    Close();
                }
            }
            catch (Exception ex)
            {
                m_activity.IsValid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        #region Properties

        /// <summary>
        /// Name and password are held by the credentials user control, not by this form.
        /// </summary>
        public string UserName
        {
            get { return ucCredentials.UserName; }
            set { ucCredentials.UserName = value; }
        }

        public string Password
        {
            get { return ucCredentials.Password; }
            set { ucCredentials.Password = value; }
        }

        public string HostName
        {
            get { return ucHosts.HostName; }
            // A null or empty value is ignored, so the designer default "%Hostname%" stays when
            // the activity has no host name.
            set
            {
                if (!string.IsNullOrEmpty(value))
                {
                    ucHosts.HostName = value;
                }
            }
        }

        public string WebsiteName
        {
            get { return txtWebsiteName.Text; }
            set { txtWebsiteName.Text = value; }
        }

        public string VDName
        {
            get { return txtVDName.Text; }
            set { txtVDName.Text = value; }
        }

        // 1 = Content directory; 2 = Redirection
        public int ContentSource
        {
            // Returns -1 when neither radio button is checked.
            get
            {
                if (rbContentDir.Checked)
                {
                    return 1;
                }
                if (rbContentRedirect.Checked)
                {
                    return 2;
                }
                return -1;
            }
            set
            {
                // Any value other than 1 or 2 leaves the current radio selection as it is. The
                // designer default is the content directory.
                switch (value)
                {
                    case 1:
                        rbContentDir.Checked = true;
                        break;
                    case 2:
                        rbContentRedirect.Checked = true;
                        break;
                    default:
                        break;
                }
            }
        }

        public string VDPath
        {
            get { return txtLocalPath.Text; }
            set { txtLocalPath.Text = value; }
        }

        public bool IsRead
        {
            get { return cbRead.Checked; }
            set { cbRead.Checked = value; }
        }

        public bool IsWrite
        {
            get { return cbWrite.Checked; }
            set { cbWrite.Checked = value; }
        }

        public bool IsBrowseDir
        {
            get { return cbDirBrowsing.Checked; }
            set { cbDirBrowsing.Checked = value; }
        }

        public string RedirectURL
        {
            get { return txtRedirectTo.Text; }
            set { txtRedirectTo.Text = value; }
        }

        public bool IsRedirExact
        {
            get { return cbRedirExact.Checked; }
            set { cbRedirExact.Checked = value; }
        }

        public bool IsRedirChild
        {
            get { return cbRedirChild.Checked; }
            set { cbRedirChild.Checked = value; }
        }
        
        public bool IsRedirPermanent
        {
            get { return cbRedirPermanent.Checked; }
            set { cbRedirPermanent.Checked = value; }
        }

        /// <summary>
        /// Read-only and written only to the activity, never loaded back. Flags are added in a
        /// fixed order. For example, "/target" with exact and permanent checked gives "/target,
        /// EXACT_DESTINATION, PERMANENT".
        /// </summary>
        public string RedirectURLWithParams
        {
            get
            {
                string param = RedirectURL;
                if (IsRedirExact)
                {
                    param += ", EXACT_DESTINATION";
                }
                if (IsRedirChild)
                {
                    param += ", CHILD_ONLY";
                }
                if (IsRedirPermanent)
                {
                    param += ", PERMANENT";
                }
                return param;
            }
        }

        /// <summary>
        /// Combo indexes: 0 None, 1 Scripts only, 2 Scripts and Executables. Setting false forces
        /// 0, which also drops executables. Setting true raises 0 to 1 but keeps 2.
        /// </summary>
        public bool IsScripts
        {
            get { return (comboExecutePermission.SelectedIndex == 1 || comboExecutePermission.SelectedIndex == 2); }
            set
            {
                if (!value)
                {
                    comboExecutePermission.SelectedIndex = 0;
                }
                else
                {
                    if (comboExecutePermission.SelectedIndex < 2)
                    {
                        comboExecutePermission.SelectedIndex = 1;
                    }
                }
            }
        }

        /// <summary>
        /// Setting true selects index 2. Setting false leaves the index unchanged, so the index is
        /// lowered only through IsScripts.
        /// </summary>
        public bool IsExecutables
        {
            get { return (comboExecutePermission.SelectedIndex == 2); }
            set
            {
                if (value)
                {
                    comboExecutePermission.SelectedIndex = 2;
                }
            }
        }

        public bool IsCreateApplication
        {
            get { return cbCreateApp.Checked; }
            set { cbCreateApp.Checked = value; }
        }

        public string ApplicationName
        {
            get { return txtCreateApp.Text; }
            set { txtCreateApp.Text = value; }
        }

        public bool IsCustomAppPool
        {
            get { return cbAppPool.Checked; }
            set { cbAppPool.Checked = value; }
        }

        public string AppPoolName
        {
            get { return txtAppPool.Text; }
            set { txtAppPool.Text = value; }
        }

        #endregion

        #region control events

        /// <summary>
        /// tabsContent hides its tabs, so these radio handlers are the only thing that switches
        /// pages. Page 0 holds the local path settings and page 1 holds the redirect settings.
        /// </summary>
        private void rbContentDir_CheckedChanged(object sender, EventArgs e)
        {
            if (rbContentDir.Checked)
            {
                tabsContent.SelectedIndex = 0;
            }
        }

        private void rbContentRedirect_CheckedChanged(object sender, EventArgs e)
        {
            if (rbContentRedirect.Checked)
            {
                tabsContent.SelectedIndex = 1;
            }
        }

        /// <summary>
        /// Unchecking clears the name, so a name typed earlier is not written back to the activity.
        /// </summary>
        private void cbCreateApp_CheckedChanged(object sender, EventArgs e)
        {
            if (cbCreateApp.Checked)
            {
                txtCreateApp.Enabled = true;
            }
            else
            {
                txtCreateApp.Text = string.Empty;
                txtCreateApp.Enabled = false;
            }
        }

        /// <summary>
        /// Works the same way as cbCreateApp_CheckedChanged, for the custom pool name.
        /// </summary>
        private void cbAppPool_CheckedChanged(object sender, EventArgs e)
        {
            if (cbAppPool.Checked)
            {
                txtAppPool.Enabled = true;
            }
            else
            {
                txtAppPool.Text = string.Empty;
                txtAppPool.Enabled = false;
            }
        }
        #endregion

        #region IValidatble

        /// <summary>
        /// Checks the fields in a fixed order and throws at the first missing one, so only one
        /// message is shown at a time. It never returns false. The path or URL check runs only when
        /// ContentSource is 1 or 2.
        /// </summary>
        bool IValidatble.Validate()
        {
            if (string.IsNullOrEmpty(WebsiteName))
            {
                throw new Exception("Website name is missing");
            }
            if (string.IsNullOrEmpty(VDName))
            {
                throw new Exception("Virtual Directory name is missing");
            }

            switch (ContentSource)
            {
                case 1:
                    if (string.IsNullOrEmpty(VDPath))
                    {
                        throw new Exception("Virtual Directory path is missing");
                    }
                    break;
                case 2:
                    if (string.IsNullOrEmpty(RedirectURL))
                    {
                        throw new Exception("URL Redirection field is missing");
                    }
                    break;
            }

            if (IsCreateApplication)
            {
                if (string.IsNullOrEmpty(ApplicationName))
                {
                    throw new Exception("Application name is missing");
                }
            }
            if (IsCustomAppPool)
            {
                if (string.IsNullOrEmpty(AppPoolName))
                {
                    throw new Exception("Application Pool name is missing");
                }
            }

            return true;
        }

        #endregion


        #region Windows Controls

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// gbSettings and btnOk are not declared in this class, so they come from
        /// FormBaseWithTimeout. This method also wires btnOk to btnOk_Click, starts rbContentDir
        /// checked and turns off the tab strip of tabsContent.
        /// </summary>
        private void InitializeComponent()
        {
            this.label1 = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.rbContentRedirect = new System.Windows.Forms.RadioButton();
            this.rbContentDir = new System.Windows.Forms.RadioButton();
            this.ultraGroupBox1 = new Infragistics.Win.Misc.UltraGroupBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.comboExecutePermission = new System.Windows.Forms.ComboBox();
            this.label7 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.txtAppPool = new System.Windows.Forms.TextBox();
            this.cbAppPool = new System.Windows.Forms.CheckBox();
            this.txtCreateApp = new System.Windows.Forms.TextBox();
            this.cbCreateApp = new System.Windows.Forms.CheckBox();
            this.tabsContent = new ActivityLibrary.Forms.MyTabControl();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.cbDirBrowsing = new System.Windows.Forms.CheckBox();
            this.cbWrite = new System.Windows.Forms.CheckBox();
            this.cbRead = new System.Windows.Forms.CheckBox();
            this.txtLocalPath = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.tabPage2 = new System.Windows.Forms.TabPage();
            this.cbRedirPermanent = new System.Windows.Forms.CheckBox();
            this.cbRedirChild = new System.Windows.Forms.CheckBox();
            this.cbRedirExact = new System.Windows.Forms.CheckBox();
            this.txtRedirectTo = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.txtWebsiteName = new System.Windows.Forms.TextBox();
            this.ucCredentials = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHosts = new ActivityLibraryUserControls.UCHostNameList();
            this.label9 = new System.Windows.Forms.Label();
            this.txtVDName = new System.Windows.Forms.TextBox();
            this.gbSettings.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ultraGroupBox1)).BeginInit();
            this.ultraGroupBox1.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.tabsContent.SuspendLayout();
            this.tabPage1.SuspendLayout();
            this.tabPage2.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucHosts);
            this.gbSettings.Controls.Add(this.ucCredentials);
            this.gbSettings.Controls.Add(this.txtVDName);
            this.gbSettings.Controls.Add(this.label9);
            this.gbSettings.Controls.Add(this.txtWebsiteName);
            this.gbSettings.Controls.Add(this.label8);
            this.gbSettings.Controls.Add(this.ultraGroupBox1);
            this.gbSettings.Controls.Add(this.panel2);
            this.gbSettings.Controls.Add(this.label1);
            this.gbSettings.Size = new System.Drawing.Size(458, 467);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(7, 148);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(262, 13);
            this.label1.TabIndex = 0;
            this.label1.Text = "The content for this virtual directory should come from:";
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.rbContentRedirect);
            this.panel2.Controls.Add(this.rbContentDir);
            this.panel2.Location = new System.Drawing.Point(66, 165);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(279, 53);
            this.panel2.TabIndex = 4;
            // 
            // rbContentRedirect
            // 
            this.rbContentRedirect.AutoSize = true;
            this.rbContentRedirect.Location = new System.Drawing.Point(4, 28);
            this.rbContentRedirect.Name = "rbContentRedirect";
            this.rbContentRedirect.Size = new System.Drawing.Size(130, 17);
            this.rbContentRedirect.TabIndex = 1;
            this.rbContentRedirect.Text = "A redirection to a URL";
            this.rbContentRedirect.UseVisualStyleBackColor = true;
            this.rbContentRedirect.CheckedChanged += new System.EventHandler(this.rbContentRedirect_CheckedChanged);
            // 
            // rbContentDir
            // 
            this.rbContentDir.AutoSize = true;
            this.rbContentDir.Checked = true;
            this.rbContentDir.Location = new System.Drawing.Point(4, 4);
            this.rbContentDir.Name = "rbContentDir";
            this.rbContentDir.Size = new System.Drawing.Size(194, 17);
            this.rbContentDir.TabIndex = 0;
            this.rbContentDir.TabStop = true;
            this.rbContentDir.Text = "A directory located on this computer";
            this.rbContentDir.UseVisualStyleBackColor = true;
            this.rbContentDir.CheckedChanged += new System.EventHandler(this.rbContentDir_CheckedChanged);
            // 
            // ultraGroupBox1
            // 
            this.ultraGroupBox1.Controls.Add(this.groupBox1);
            this.ultraGroupBox1.Controls.Add(this.tabsContent);
            this.ultraGroupBox1.Location = new System.Drawing.Point(7, 219);
            this.ultraGroupBox1.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.ultraGroupBox1.Name = "ultraGroupBox1";
            this.ultraGroupBox1.Size = new System.Drawing.Size(445, 245);
            this.ultraGroupBox1.TabIndex = 7;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.comboExecutePermission);
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.txtAppPool);
            this.groupBox1.Controls.Add(this.cbAppPool);
            this.groupBox1.Controls.Add(this.txtCreateApp);
            this.groupBox1.Controls.Add(this.cbCreateApp);
            this.groupBox1.Location = new System.Drawing.Point(7, 144);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(428, 96);
            this.groupBox1.TabIndex = 8;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Application settings";
            // 
            // comboExecutePermission
            // 
            this.comboExecutePermission.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboExecutePermission.FormattingEnabled = true;
            this.comboExecutePermission.Items.AddRange(new object[] {
            "None",
            "Scripts only",
            "Scripts and Executables"});
            this.comboExecutePermission.Location = new System.Drawing.Point(146, 14);
            this.comboExecutePermission.Name = "comboExecutePermission";
            this.comboExecutePermission.Size = new System.Drawing.Size(185, 21);
            this.comboExecutePermission.TabIndex = 1;
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(8, 18);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(106, 13);
            this.label7.TabIndex = 3;
            this.label7.Text = "Execute permissions:";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(172, 77);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(60, 13);
            this.label6.TabIndex = 2;
            this.label6.Text = "Pool name:";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(143, 53);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(91, 13);
            this.label5.TabIndex = 2;
            this.label5.Text = "Application name:";
            // 
            // txtAppPool
            // 
            this.txtAppPool.Location = new System.Drawing.Point(237, 73);
            this.txtAppPool.Name = "txtAppPool";
            this.txtAppPool.Size = new System.Drawing.Size(182, 20);
            this.txtAppPool.TabIndex = 5;
            // 
            // cbAppPool
            // 
            this.cbAppPool.AutoSize = true;
            this.cbAppPool.Location = new System.Drawing.Point(7, 75);
            this.cbAppPool.Name = "cbAppPool";
            this.cbAppPool.Size = new System.Drawing.Size(138, 17);
            this.cbAppPool.TabIndex = 4;
            this.cbAppPool.Text = "Custom application pool";
            this.cbAppPool.UseVisualStyleBackColor = true;
            this.cbAppPool.CheckedChanged += new System.EventHandler(this.cbAppPool_CheckedChanged);
            // 
            // txtCreateApp
            // 
            this.txtCreateApp.Location = new System.Drawing.Point(237, 49);
            this.txtCreateApp.Name = "txtCreateApp";
            this.txtCreateApp.Size = new System.Drawing.Size(182, 20);
            this.txtCreateApp.TabIndex = 3;
            // 
            // cbCreateApp
            // 
            this.cbCreateApp.AutoSize = true;
            this.cbCreateApp.Location = new System.Drawing.Point(7, 51);
            this.cbCreateApp.Name = "cbCreateApp";
            this.cbCreateApp.Size = new System.Drawing.Size(111, 17);
            this.cbCreateApp.TabIndex = 2;
            this.cbCreateApp.Text = "Create application";
            this.cbCreateApp.UseVisualStyleBackColor = true;
            this.cbCreateApp.CheckedChanged += new System.EventHandler(this.cbCreateApp_CheckedChanged);
            // 
            // tabsContent
            // 
            this.tabsContent.Controls.Add(this.tabPage1);
            this.tabsContent.Controls.Add(this.tabPage2);
            this.tabsContent.Location = new System.Drawing.Point(7, 10);
            this.tabsContent.Name = "tabsContent";
            this.tabsContent.SelectedIndex = 0;
            this.tabsContent.ShowTabs = false;
            this.tabsContent.Size = new System.Drawing.Size(432, 126);
            this.tabsContent.TabIndex = 0;
            // 
            // tabPage1
            // 
            this.tabPage1.Controls.Add(this.cbDirBrowsing);
            this.tabPage1.Controls.Add(this.cbWrite);
            this.tabPage1.Controls.Add(this.cbRead);
            this.tabPage1.Controls.Add(this.txtLocalPath);
            this.tabPage1.Controls.Add(this.label2);
            this.tabPage1.Location = new System.Drawing.Point(0, 0);
            this.tabPage1.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage1.Size = new System.Drawing.Size(432, 126);
            this.tabPage1.TabIndex = 0;
            this.tabPage1.Text = "tabPage1";
            // 
            // cbDirBrowsing
            // 
            this.cbDirBrowsing.AutoSize = true;
            this.cbDirBrowsing.Location = new System.Drawing.Point(8, 79);
            this.cbDirBrowsing.Name = "cbDirBrowsing";
            this.cbDirBrowsing.Size = new System.Drawing.Size(113, 17);
            this.cbDirBrowsing.TabIndex = 3;
            this.cbDirBrowsing.Text = "Directory browsing";
            this.cbDirBrowsing.UseVisualStyleBackColor = true;
            // 
            // cbWrite
            // 
            this.cbWrite.AutoSize = true;
            this.cbWrite.Location = new System.Drawing.Point(8, 59);
            this.cbWrite.Name = "cbWrite";
            this.cbWrite.Size = new System.Drawing.Size(51, 17);
            this.cbWrite.TabIndex = 2;
            this.cbWrite.Text = "Write";
            this.cbWrite.UseVisualStyleBackColor = true;
            // 
            // cbRead
            // 
            this.cbRead.AutoSize = true;
            this.cbRead.Location = new System.Drawing.Point(8, 39);
            this.cbRead.Name = "cbRead";
            this.cbRead.Size = new System.Drawing.Size(52, 17);
            this.cbRead.TabIndex = 1;
            this.cbRead.Text = "Read";
            this.cbRead.UseVisualStyleBackColor = true;
            // 
            // txtLocalPath
            // 
            this.txtLocalPath.Location = new System.Drawing.Point(95, 7);
            this.txtLocalPath.Name = "txtLocalPath";
            this.txtLocalPath.Size = new System.Drawing.Size(288, 20);
            this.txtLocalPath.TabIndex = 0;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(5, 10);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(60, 13);
            this.label2.TabIndex = 0;
            this.label2.Text = "Local path:";
            // 
            // tabPage2
            // 
            this.tabPage2.Controls.Add(this.cbRedirPermanent);
            this.tabPage2.Controls.Add(this.cbRedirChild);
            this.tabPage2.Controls.Add(this.cbRedirExact);
            this.tabPage2.Controls.Add(this.txtRedirectTo);
            this.tabPage2.Controls.Add(this.label4);
            this.tabPage2.Controls.Add(this.label3);
            this.tabPage2.Location = new System.Drawing.Point(0, 0);
            this.tabPage2.Name = "tabPage2";
            this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage2.Size = new System.Drawing.Size(432, 126);
            this.tabPage2.TabIndex = 1;
            this.tabPage2.Text = "tabPage2";
            // 
            // cbRedirPermanent
            // 
            this.cbRedirPermanent.AutoSize = true;
            this.cbRedirPermanent.Location = new System.Drawing.Point(8, 94);
            this.cbRedirPermanent.Name = "cbRedirPermanent";
            this.cbRedirPermanent.Size = new System.Drawing.Size(216, 17);
            this.cbRedirPermanent.TabIndex = 3;
            this.cbRedirPermanent.Text = "A permanent redirection for this resource";
            this.cbRedirPermanent.UseVisualStyleBackColor = true;
            // 
            // cbRedirChild
            // 
            this.cbRedirChild.AutoSize = true;
            this.cbRedirChild.Location = new System.Drawing.Point(8, 73);
            this.cbRedirChild.Name = "cbRedirChild";
            this.cbRedirChild.Size = new System.Drawing.Size(171, 17);
            this.cbRedirChild.TabIndex = 2;
            this.cbRedirChild.Text = "A directory below URL entered";
            this.cbRedirChild.UseVisualStyleBackColor = true;
            // 
            // cbRedirExact
            // 
            this.cbRedirExact.AutoSize = true;
            this.cbRedirExact.Location = new System.Drawing.Point(8, 52);
            this.cbRedirExact.Name = "cbRedirExact";
            this.cbRedirExact.Size = new System.Drawing.Size(171, 17);
            this.cbRedirExact.TabIndex = 1;
            this.cbRedirExact.Text = "The exact URL entered above";
            this.cbRedirExact.UseVisualStyleBackColor = true;
            // 
            // txtRedirectTo
            // 
            this.txtRedirectTo.Location = new System.Drawing.Point(95, 7);
            this.txtRedirectTo.Name = "txtRedirectTo";
            this.txtRedirectTo.Size = new System.Drawing.Size(288, 20);
            this.txtRedirectTo.TabIndex = 0;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(5, 35);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(124, 13);
            this.label4.TabIndex = 0;
            this.label4.Text = "The client will be sent to:";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(5, 10);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(62, 13);
            this.label3.TabIndex = 0;
            this.label3.Text = "Redirect to:";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(7, 103);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(226, 13);
            this.label8.TabIndex = 3;
            this.label8.Text = "Website name to create the virtual directory in:";
            // 
            // txtWebsiteName
            // 
            this.txtWebsiteName.Location = new System.Drawing.Point(239, 99);
            this.txtWebsiteName.Name = "txtWebsiteName";
            this.txtWebsiteName.Size = new System.Drawing.Size(194, 20);
            this.txtWebsiteName.TabIndex = 2;
            // 
            // ucCredentials
            // 
            this.ucCredentials.Location = new System.Drawing.Point(4, 13);
            this.ucCredentials.Name = "ucCredentials";
            this.ucCredentials.Password = "";
            this.ucCredentials.Size = new System.Drawing.Size(210, 60);
            this.ucCredentials.TabIndex = 0;
            this.ucCredentials.UserName = "";
            // 
            // ucHosts
            // 
            this.ucHosts.HostName = "%Hostname%";
            this.ucHosts.Location = new System.Drawing.Point(4, 69);
            this.ucHosts.Name = "ucHosts";
            this.ucHosts.Size = new System.Drawing.Size(210, 24);
            this.ucHosts.TabIndex = 1;
            this.ucHosts.Title = "Host name:";
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(7, 127);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(111, 13);
            this.label9.TabIndex = 3;
            this.label9.Text = "Virtual directory name:";
            // 
            // txtVDName
            // 
            this.txtVDName.Location = new System.Drawing.Point(239, 123);
            this.txtVDName.Name = "txtVDName";
            this.txtVDName.Size = new System.Drawing.Size(194, 20);
            this.txtVDName.TabIndex = 3;
            // 
            // FormIISCreateVirtualDirectory
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(473, 631);
            this.Name = "FormIISCreateVirtualDirectory";
            this.Text = "FormIISCreateVirtualDirectory";
            this.Load += new System.EventHandler(this.FormIISCreateVirtualDirectory_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ultraGroupBox1)).EndInit();
            this.ultraGroupBox1.ResumeLayout(false);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.tabsContent.ResumeLayout(false);
            this.tabPage1.ResumeLayout(false);
            this.tabPage1.PerformLayout();
            this.tabPage2.ResumeLayout(false);
            this.tabPage2.PerformLayout();
            this.ResumeLayout(false);

        }

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.RadioButton rbContentRedirect;
        private System.Windows.Forms.RadioButton rbContentDir;
        private Infragistics.Win.Misc.UltraGroupBox ultraGroupBox1;
        private MyTabControl tabsContent;
        private System.Windows.Forms.TabPage tabPage1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TabPage tabPage2;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.CheckBox cbDirBrowsing;
        private System.Windows.Forms.CheckBox cbWrite;
        private System.Windows.Forms.CheckBox cbRead;
        private System.Windows.Forms.TextBox txtLocalPath;
        private System.Windows.Forms.TextBox txtRedirectTo;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.CheckBox cbRedirPermanent;
        private System.Windows.Forms.CheckBox cbRedirChild;
        private System.Windows.Forms.CheckBox cbRedirExact;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.CheckBox cbCreateApp;
        private System.Windows.Forms.TextBox txtCreateApp;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TextBox txtAppPool;
        private System.Windows.Forms.CheckBox cbAppPool;
        private System.Windows.Forms.ComboBox comboExecutePermission;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.TextBox txtWebsiteName;
        private System.Windows.Forms.Label label8;
        private ActivityLibraryUserControls.UCHostNameList ucHosts;
        private ActivityLibraryUserControls.UserControlCredentials ucCredentials;
        private System.Windows.Forms.TextBox txtVDName;
        private System.Windows.Forms.Label label9;

        #endregion
    }
}
