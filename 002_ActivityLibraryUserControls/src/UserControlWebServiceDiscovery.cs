/*
 * A WinForms user control for defining a web service entry and saving it to the database through
 * DAL. The user enters a name, a description, a URL and optional credentials, then queries the URL
 * on a background worker, which builds a WebServiceProxy. They then pick a service class and a web
 * method from two combo boxes, and the method's parameters are listed in a read-only text box.
 * SaveWebService inserts or updates the record, storing the proxy assembly as a base64 string.
 * LoadWebService rebuilds the same state from a stored row. The fields wsProxy and m_ID are the
 * shared state, and a proxy must exist before a service or method can be chosen or saved.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Discovery;
using System.Linq;

using System.Reflection;
using System.CodeDom.Compiler;
using System.CodeDom;

using System.Windows.Forms;
using Infragistics.Win.UltraWinEditors;


using renvelin.Helpers;
using renvelin.WebServices.Commons;
using System.Net.NetworkInformation;
using System.Configuration.Assemblies;
using System.Xml.Serialization;
using System.Xml.Schema;



namespace ActivityLibraryUserControls
{
    public class UserControlWebServiceDiscovery : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Written into every inserted or updated record; nothing else in this control reads it.
        /// </summary>
        private static readonly string WS_PROTOCOL = "Soap12";

        /// <summary>
        /// Assigned by the discovery worker or by LoadWebService, and set to null by
        /// ClearServiceValues; the event handlers check it for null before using it.
        /// </summary>
        private WebServiceProxy wsProxy;
        /// <summary>
        /// Used only by the discovery worker, which passes the password through Deco with argument
        /// 0 before building the proxy.
        /// </summary>
        private EyeShare_Encr.EyeShare_Encr encryptor;

        /// <summary>
        /// A value of -1 means no stored record is loaded, so SaveWebService inserts; any other
        /// value is the id of the row to update.
        /// </summary>
        private int m_ID = -1;

        public UserControlWebServiceDiscovery()
        {
            // Created before InitializeComponent, so it is ready before any control event can
            // start discovery.
            encryptor = new EyeShare_Encr.EyeShare_Encr();
            InitializeComponent();
        }

        public void LoadWebService(int webServiceId)
        {
            using (DAL db = new DAL())
            {
                // The existence check comes before m_ID is assigned, so a failed load leaves the
                // previous id and fields untouched.
                if (!db.IsWebServiceExists(webServiceId))
                {
                    throw new Exception("Could not load Web Service from database");
                }
                m_ID = webServiceId;
                DataRow row = db.GetWebService(webServiceId);
                this.WebServiceName = row["Name"].ToString();
                this.WebServiceDescription = row["Description"].ToString();
                this.ServiceUrl = row["Url"].ToString();
                this.Credentials.UserName = row["Username"].ToString();
                this.Credentials.Password = row["Password"].ToString();

                // Assembly.Load on a byte array loads the assembly in memory, and its Location is
                // an empty string; SaveWebService relies on that to fall back to the stored base64
                // text.
                byte[] assemblyData = Convert.FromBase64String(row["CompiledAssemblyAsString"].ToString());
                Assembly assembly = Assembly.Load(assemblyData);

                wsProxy = new WebServiceProxy();
                wsProxy.WebServiceClass = assembly;

                this.cmbServiceName.Enabled = true;
                // The data source must be bound before FindStringExact can match; if the stored
                // class name is absent, SelectedIndex becomes -1 and IsValid later rejects the
                // save.
                this.cmbServiceName.DataSource = this.wsProxy.DiscoveredServices;
                this.cmbServiceName.SelectedIndex = this.cmbServiceName.FindStringExact(row["ServiceClassName"].ToString());

                this.cmbWebMethod.Enabled = true;
                // ServiceName reads the combo text, so this depends on the service selection made
                // on the line above.
                this.cmbWebMethod.DataSource = this.wsProxy.GetMethodList(ServiceName);
                this.cmbWebMethod.SelectedIndex = this.cmbWebMethod.FindStringExact(row["ServiceMethodName"].ToString());

                // Puts the control into the same locked state a successful query leaves: the
                // button resets and the URL cannot be edited.
                btnGet.Text = "Reset";
                this.txtUrl.Enabled = false;

                // Parameters are restored last; the setter only deserializes the JSON and displays
                // it, and does not affect the combo selections.
                this.ParametersStringInGrid = row["ParamsString"].ToString();


            }
        }

        public void SaveWebService()
        {
            bool ok = false;

            // IsValid either returns true or throws, so any validation problem reaches the caller
            // as an inner exception of the save-specific message.
            try
            {
                ok = IsValid();
            }
            catch (Exception ex)
            {
                throw new Exception("Could not save Web Service. Validation failed", ex);
            }

            if (ok)
            {
                string compiledResult = string.Empty;

                // For an assembly loaded from a file, its bytes are read and encoded; an in-memory
                // assembly, such as one from LoadWebService, leaves compiledResult empty.
                if (this.wsProxy.WebServiceClass != null && !string.IsNullOrEmpty(this.wsProxy.WebServiceClass.Location))
                {
                    byte[] binaryAssembly = File.ReadAllBytes(this.wsProxy.WebServiceClass.Location);
                    compiledResult = Convert.ToBase64String(binaryAssembly);
                }

                using (DAL db = new DAL())
                {
                    // A new record cannot be created without assembly bytes, because nothing else
                    // is stored from which to rebuild the proxy.
                    if (m_ID == -1)
                    {
                        if (string.IsNullOrEmpty(compiledResult))
                        {
                            throw new Exception("Trying to save empty compiled assembly as Web Service proxy");
                        }
                        // The return type is looked up on the proxy for the currently selected
                        // service and method, and the parameter list is re-serialized from the
                        // proxy through ParametersStringInGrid.
                        db.InsertWebService(this.WebServiceName, this.WebServiceDescription, this.ServiceUrl, this.Credentials.UserName, this.Credentials.Password, WS_PROTOCOL, this.ServiceName, this.WebMethodName, this.ParametersStringInGrid, this.wsProxy.GetMethodReturnType(this.ServiceName, this.WebMethodName), compiledResult);
                    }
                    else
                    {
                        // An update with no file-backed assembly keeps the base64 text already
                        // stored for this id, so reloading and resaving an entry does not lose its
                        // proxy.
                        if (string.IsNullOrEmpty(compiledResult))
                        {
                            DataRow row = db.GetWebService(m_ID);
                            if (row != null)
                            {
                                compiledResult = row["CompiledAssemblyAsString"].ToString();
                            }
                            else
                            {
                                throw new Exception("Could not get existing Web Service from database");
                            }
                        }

                        db.UpdateWebService(this.WebServiceName, this.WebServiceDescription, this.ServiceUrl, this.Credentials.UserName, this.Credentials.Password, WS_PROTOCOL, this.ServiceName, this.WebMethodName, this.ParametersStringInGrid, this.wsProxy.GetMethodReturnType(this.ServiceName, this.WebMethodName), compiledResult, m_ID);
                    }
                }
            }
        }

        #region Properties
        public string WebServiceName
        {
            set { this.txtWebServiceName.Text = value; }
            // Name and description are trimmed, so a name of only spaces counts as empty in
            // IsValid; the URL and combo texts are returned as typed.
            get { return this.txtWebServiceName.Text.Trim(); }
        }

        public string WebServiceDescription
        {
            set { this.txtDescription.Text = value; }
            get { return this.txtDescription.Text.Trim(); }
        }

        public string ServiceUrl
        {
            set { this.txtUrl.Text = value; }
            get { return this.txtUrl.Text; }
        }

        public string ServiceName
        {
            set { this.cmbServiceName.Text = value; }
            get { return this.cmbServiceName.Text; }
        }

        public string WebMethodName
        {
            set { this.cmbWebMethod.Text = value; }
            get { return this.cmbWebMethod.Text; }
        }

        private string ParametersStringInGrid
        {
            get
            {
                // Reads the parameters from the proxy for the combo Values rather than parsing the
                // text box, so it needs a proxy and both selections to be present.
                List<RunTimeParam> configuredParameters = wsProxy.GetMethodParameters(((cmbServiceName.Value)).ToString(), ((cmbWebMethod.Value)).ToString());

                string returnValue = JSONHelper.Serialize<List<RunTimeParam>>(configuredParameters);
                return returnValue;

            }
            set
            {
                // Only updates the display; the JSON text itself is not kept.
                List<RunTimeParam> configuredParameters = JSONHelper.Deserialize<List<RunTimeParam>>(value);
                FillUpGridWithParams(configuredParameters);
            }
        }

        public UserControlCredentials Credentials
        {
            // Read-only; callers read or set UserName and Password on the returned credentials
            // control.
            get { return this.userControlCredentials1; }
        }
        #endregion Properties

        #region Private Methods
        /// <summary>
        /// Returns the discovery part to its initial state, but leaves the name, description,
        /// credentials and m_ID as they are, so a later save still updates a loaded record.
        /// </summary>
        public void ClearServiceValues()
        {
            wsProxy = null;

            this.cmbWebMethod.Enabled = false;
            this.cmbWebMethod.DataSource = null;
            this.cmbWebMethod.NullText = "Select a service first";

            this.cmbServiceName.DataSource = null;
            this.cmbServiceName.Enabled = false;
            this.cmbServiceName.NullText = "No services discovered";

            this.txtUrl.Text = string.Empty;
            this.txtUrl.Enabled = true;

            this.btnGet.Text = "Query Service";

            this.lblParametersValues.Text = "";

        }

        private void btnGet_Click(object sender, EventArgs e)
        {
            // The button text doubles as the mode flag, so these literals must match the text set
            // in LoadWebService and in the worker completion handler.
            if (this.btnGet.Text.Equals("Reset"))
            {
                ClearServiceValues();
            }
            else if (!string.IsNullOrEmpty(ServiceUrl))
            {
                this.Cursor = Cursors.WaitCursor;
                // Both combos are unbound and disabled before the query, so choices from an
                // earlier proxy cannot be picked while the new one is built.
                this.cmbWebMethod.DataSource = null;
                this.cmbWebMethod.Text = string.Empty;
                this.cmbServiceName.DataSource = null;
                this.cmbServiceName.Text = string.Empty;
                this.cmbWebMethod.Enabled = false;
                this.cmbServiceName.Enabled = false;
                pbQueryingService.Visible = true;

                // A new worker is created per click; disabling btnGet until completion prevents
                // overlapping queries.
                BackgroundWorker bgWorkerDiscovery = new BackgroundWorker();

                bgWorkerDiscovery.DoWork += new DoWorkEventHandler(bgWorkerDiscovery_DoWork);
                bgWorkerDiscovery.RunWorkerCompleted += new RunWorkerCompletedEventHandler(bgWorkerDiscovery_RunWorkerCompleted);
                pbQueryingService.Visible = true;
                btnGet.Enabled = false;

                bgWorkerDiscovery.RunWorkerAsync();

            }
        }

        /// <summary>
        /// BackgroundWorker raises this on the thread that started it, here the UI thread, so
        /// controls can be updated directly.
        /// </summary>
        private void bgWorkerDiscovery_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            pbQueryingService.Visible = false;
            btnGet.Enabled = true;

            lblParametersValues.Text = "";

            this.Cursor = Cursors.Default;
            // On failure wsProxy stays null, the combos remain disabled, and the button keeps its
            // query text, so the user can retry.
            if (e.Error != null)
            {
                MessageBox.Show(e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);

            }
            else
            {
                if (this.wsProxy != null)
                {
                    cmbServiceName.DataSource = this.wsProxy.DiscoveredServices;
                    // No service is preselected; the method list is filled only when the user
                    // picks one and cmbServiceName_ValueChanged runs.
                    cmbServiceName.SelectedIndex = -1;

                    btnGet.Text = "Reset";
                    this.txtUrl.Enabled = false;

                    // With zero discovered services the combo stays disabled.
                    if (this.cmbServiceName.Items.Count > 0)
                    {
                        this.cmbServiceName.Enabled = true;
                        this.cmbServiceName.NullText = "Please select a service";
                    }
                }
            }
        }

        private void bgWorkerDiscovery_DoWork(object sender, DoWorkEventArgs e)
        {
            // Cleared first so that a failing constructor leaves no proxy from an earlier query
            // behind.
            wsProxy = null;
            // Runs on the worker thread, and reads the URL and credentials from the controls at
            // that moment.
            wsProxy = new WebServiceProxy(ServiceUrl, Credentials.UserName, encryptor.Deco(Credentials.Password, 0));

        }


        private void txtUrl_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Character 13 is the Enter key; marking it handled suppresses it, and the query then
            // runs as if the button were clicked.
            if (e.KeyChar == 13)
            {
                e.Handled = true;
                btnGet_Click(this, EventArgs.Empty);
            }
        }

        private void cmbServiceName_ValueChanged(object sender, EventArgs e)
        {

            // Guards the case where a data source is cleared or no item is selected, which also
            // raises ValueChanged.
            if (wsProxy == null || cmbServiceName.SelectedItem == null)
            {
                return;
            }
            // The method list is keyed by the selected item's display text, whereas the parameter
            // lookup below uses the combo Values.
            cmbWebMethod.DataSource = wsProxy.GetMethodList(cmbServiceName.SelectedItem.DisplayText);
            cmbWebMethod.SelectedIndex = -1;

            if (cmbWebMethod.Items.Count > 0)
            {
                cmbWebMethod.Enabled = true;
                cmbWebMethod.NullText = "Please select a method";
            }
            else
            {
                cmbWebMethod.Enabled = false;
                cmbWebMethod.NullText = "No methods found!";
            }

        }

        private void cmbWebMethod_ValueChanged(object sender, EventArgs e)
        {
            if (wsProxy == null || cmbServiceName.Value == null || cmbWebMethod.Value == null)
            {
                // Passing null empties the parameter box without listing anything.
                FillUpGridWithParams(null);
                return;
            }
            List<RunTimeParam> parameters = wsProxy.GetMethodParameters(cmbServiceName.Value.ToString(), cmbWebMethod.Value.ToString());

            FillUpGridWithParams(parameters);
        }

        private void FillUpGridWithParams(List<RunTimeParam> parameters)
        {
            this.lblParametersValues.Text = "";

            if (parameters != null)
            {
                List<string> paramsList = new List<string>();

                foreach (RunTimeParam param in parameters)
                {
                    // The name is left-aligned in a 30-character field; for Name "count" and
                    // TypeName "int" the line is "count", 25 spaces, then " (int)".
                    paramsList.Add(String.Format("{0,-30} ({1})\n", param.Name, param.TypeName));
                }

                this.lblParametersValues.Lines = paramsList.ToArray();
            }

        }

        #endregion Private Methods

        #region Custom Validation Methods

        public bool IsValid()
        {

            // Checks run in order and the first failure throws, so the message reports only the
            // first problem found.
            if (string.IsNullOrEmpty(this.WebServiceName))
            {
                throw new Exception("Web Service name is empty");
            }

            if (string.IsNullOrEmpty(this.ServiceUrl))
            {
                throw new Exception("Web Service URL is empty");
            }

            // An index of -1, which is left when no stored or chosen item matched, counts as no
            // selection.
            if (this.cmbServiceName.SelectedIndex < 0)
            {
                throw new Exception("No Service was selected");
            }

            if (this.cmbWebMethod.SelectedIndex < 0)
            {
                throw new Exception("No Web Method was selected");
            }

            // Reached only when both combos have selections.
            if (this.wsProxy.WebServiceClass == null)
            {
                throw new Exception("Could not create proxy assembly");
            }

            return true;
        }
        #endregion Custom Validation Methods

        #region Private Fields

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.GroupBox groupBox2;
        private UserControlCredentials userControlCredentials1;
        private System.Windows.Forms.GroupBox groupBox1;
        private UltraComboEditor cmbServiceName;
        private System.Windows.Forms.Button btnGet;
        private System.Windows.Forms.Label lblServiceName;
        private UltraComboEditor cmbWebMethod;
        private System.Windows.Forms.TextBox txtUrl;
        private System.Windows.Forms.Label lblParameters;
        private System.Windows.Forms.Label lblWebMethod;
        private System.Windows.Forms.Label lblUrl;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.TextBox txtWebServiceName;
        private System.Windows.Forms.TextBox txtDescription;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.ProgressBar pbQueryingService;
        private System.Windows.Forms.TextBox lblParametersValues;
        #endregion Private Fields

        #region Windows Form Designer generated code

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Disposes only the designer component container; the child controls are released by
            // base.Dispose.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.lblParametersValues = new System.Windows.Forms.TextBox();
            this.pbQueryingService = new System.Windows.Forms.ProgressBar();
            this.cmbServiceName = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.btnGet = new System.Windows.Forms.Button();
            this.lblServiceName = new System.Windows.Forms.Label();
            this.cmbWebMethod = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.txtUrl = new System.Windows.Forms.TextBox();
            this.lblParameters = new System.Windows.Forms.Label();
            this.lblWebMethod = new System.Windows.Forms.Label();
            this.lblUrl = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.txtWebServiceName = new System.Windows.Forms.TextBox();
            this.txtDescription = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.groupBox2.SuspendLayout();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbServiceName)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbWebMethod)).BeginInit();
            this.SuspendLayout();
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.userControlCredentials1);
            this.groupBox2.Location = new System.Drawing.Point(4, 123);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(663, 83);
            this.groupBox2.TabIndex = 3;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Web service authentication (optional)";
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new System.Drawing.Point(17, 17);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "";
            this.userControlCredentials1.Size = new System.Drawing.Size(217, 60);
            this.userControlCredentials1.TabIndex = 3;
            this.userControlCredentials1.UserName = "";
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.lblParametersValues);
            this.groupBox1.Controls.Add(this.pbQueryingService);
            this.groupBox1.Controls.Add(this.cmbServiceName);
            this.groupBox1.Controls.Add(this.btnGet);
            this.groupBox1.Controls.Add(this.lblServiceName);
            this.groupBox1.Controls.Add(this.cmbWebMethod);
            this.groupBox1.Controls.Add(this.txtUrl);
            this.groupBox1.Controls.Add(this.lblParameters);
            this.groupBox1.Controls.Add(this.lblWebMethod);
            this.groupBox1.Controls.Add(this.lblUrl);
            this.groupBox1.Location = new System.Drawing.Point(4, 212);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(663, 263);
            this.groupBox1.TabIndex = 4;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Web service settings";
            // 
            // lblParametersValues
            // 
            this.lblParametersValues.Cursor = System.Windows.Forms.Cursors.Default;
            this.lblParametersValues.Location = new System.Drawing.Point(106, 110);
            this.lblParametersValues.Multiline = true;
            this.lblParametersValues.Name = "lblParametersValues";
            this.lblParametersValues.ReadOnly = true;
            this.lblParametersValues.Size = new System.Drawing.Size(334, 111);
            this.lblParametersValues.TabIndex = 112;
            this.lblParametersValues.TabStop = false;
            // 
            // pbQueryingService
            // 
            this.pbQueryingService.Location = new System.Drawing.Point(106, 43);
            this.pbQueryingService.MarqueeAnimationSpeed = 30;
            this.pbQueryingService.Name = "pbQueryingService";
            this.pbQueryingService.Size = new System.Drawing.Size(445, 10);
            this.pbQueryingService.Style = System.Windows.Forms.ProgressBarStyle.Marquee;
            this.pbQueryingService.TabIndex = 111;
            this.pbQueryingService.Visible = false;
            // 
            // cmbServiceName
            // 
            this.cmbServiceName.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.cmbServiceName.Enabled = false;
            this.cmbServiceName.Location = new System.Drawing.Point(106, 53);
            this.cmbServiceName.Name = "cmbServiceName";
            this.cmbServiceName.NullText = "No services discovered";
            this.cmbServiceName.Size = new System.Drawing.Size(215, 21);
            this.cmbServiceName.TabIndex = 6;
            this.cmbServiceName.ValueChanged += new System.EventHandler(this.cmbServiceName_ValueChanged);
            // 
            // btnGet
            // 
            this.btnGet.Location = new System.Drawing.Point(556, 23);
            this.btnGet.Name = "btnGet";
            this.btnGet.Size = new System.Drawing.Size(101, 20);
            this.btnGet.TabIndex = 5;
            this.btnGet.Text = "Query Service";
            this.btnGet.UseVisualStyleBackColor = true;
            this.btnGet.Click += new System.EventHandler(this.btnGet_Click);
            // 
            // lblServiceName
            // 
            this.lblServiceName.AutoSize = true;
            this.lblServiceName.Location = new System.Drawing.Point(20, 55);
            this.lblServiceName.Name = "lblServiceName";
            this.lblServiceName.Size = new System.Drawing.Size(75, 13);
            this.lblServiceName.TabIndex = 109;
            this.lblServiceName.Text = "Service name:";
            // 
            // cmbWebMethod
            // 
            this.cmbWebMethod.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.cmbWebMethod.Enabled = false;
            this.cmbWebMethod.Location = new System.Drawing.Point(106, 80);
            this.cmbWebMethod.Name = "cmbWebMethod";
            this.cmbWebMethod.NullText = "Select a service first";
            this.cmbWebMethod.Size = new System.Drawing.Size(215, 21);
            this.cmbWebMethod.TabIndex = 7;
            this.cmbWebMethod.ValueChanged += new System.EventHandler(this.cmbWebMethod_ValueChanged);
            // 
            // txtUrl
            // 
            this.txtUrl.Location = new System.Drawing.Point(106, 23);
            this.txtUrl.Name = "txtUrl";
            this.txtUrl.Size = new System.Drawing.Size(444, 20);
            this.txtUrl.TabIndex = 5;
            this.txtUrl.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtUrl_KeyPress);
            // 
            // lblParameters
            // 
            this.lblParameters.AutoSize = true;
            this.lblParameters.Location = new System.Drawing.Point(21, 110);
            this.lblParameters.Name = "lblParameters";
            this.lblParameters.Size = new System.Drawing.Size(63, 13);
            this.lblParameters.TabIndex = 104;
            this.lblParameters.Text = "Parameters:";
            // 
            // lblWebMethod
            // 
            this.lblWebMethod.AutoSize = true;
            this.lblWebMethod.Location = new System.Drawing.Point(20, 83);
            this.lblWebMethod.Name = "lblWebMethod";
            this.lblWebMethod.Size = new System.Drawing.Size(71, 13);
            this.lblWebMethod.TabIndex = 103;
            this.lblWebMethod.Text = "Web method:";
            // 
            // lblUrl
            // 
            this.lblUrl.AutoSize = true;
            this.lblUrl.Location = new System.Drawing.Point(20, 27);
            this.lblUrl.Name = "lblUrl";
            this.lblUrl.Size = new System.Drawing.Size(71, 13);
            this.lblUrl.TabIndex = 102;
            this.lblUrl.Text = "Service URL:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(4, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(103, 13);
            this.label1.TabIndex = 105;
            this.label1.Text = "Web Service Name:";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(5, 36);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(63, 13);
            this.label2.TabIndex = 105;
            this.label2.Text = "Description:";
            // 
            // txtWebServiceName
            // 
            this.txtWebServiceName.Location = new System.Drawing.Point(114, 7);
            this.txtWebServiceName.Name = "txtWebServiceName";
            this.txtWebServiceName.Size = new System.Drawing.Size(198, 20);
            this.txtWebServiceName.TabIndex = 1;
            // 
            // txtDescription
            // 
            this.txtDescription.Location = new System.Drawing.Point(114, 33);
            this.txtDescription.Multiline = true;
            this.txtDescription.Name = "txtDescription";
            this.txtDescription.Size = new System.Drawing.Size(440, 84);
            this.txtDescription.TabIndex = 2;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Font = new System.Drawing.Font("Microsoft Sans Serif", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(177)));
            this.label3.Location = new System.Drawing.Point(21, 50);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(43, 12);
            this.label3.TabIndex = 108;
            this.label3.Text = "(optional)";
            // 
            // UserControlWebServiceDiscovery
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.label3);
            this.Controls.Add(this.txtDescription);
            this.Controls.Add(this.txtWebServiceName);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Name = "UserControlWebServiceDiscovery";
            this.Size = new System.Drawing.Size(671, 477);
            this.groupBox2.ResumeLayout(false);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.cmbServiceName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbWebMethod)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion Component Designer generated code
        #endregion Windows Form Designer generated code
    }

    /// <summary>
    /// Exceptions thrown by the WebServiceProxy
    /// </summary>
    /// 
    [Serializable()]
    public class WebServiceProxyException : System.Exception
    {
        /// <summary>
        ///  default
        /// </summary>
        public WebServiceProxyException() : base() { }

        /// <summary>
        /// with a string
        /// </summary>
        /// <param name="message">the exception message</param>
        public WebServiceProxyException(string message) : base(message) { }

        /// <summary>
        /// with a string and inner exception
        /// </summary>
        /// <param name="message">the exception message</param>
        /// <param name="inner">the inner exception</param>
        public WebServiceProxyException(string message, Exception inner) : base(message, inner) { }

        /// <summary>
        /// for serialization
        /// </summary>
        /// <param name="info">the serialization info</param>
        /// <param name="context">the streaming context</param>
        protected WebServiceProxyException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context) { }
    }


}
