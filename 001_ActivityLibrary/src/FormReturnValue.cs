/*
 * Edits one ReturnValue branch in a dialog with three mutually exclusive modes picked by radio
 * buttons: a predefined value from a fixed list, a user-defined value tested with a condition
 * type, or a custom condition loaded through DAL. Initialize(ReturnValue) maps the ReturnValue's
 * Type onto the controls, once from the constructor and again on Load. The parameterless path
 * reads the public value, useStoredValues and useBranchWhenTimeout fields instead. Each radio's
 * handler enables its own panel and clears the others, and OK validates the active mode, writes
 * the result back, redraws the designer and closes.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;

using ActivityLibrary.Interfaces;


namespace ActivityLibrary
{
    public class FormReturnValue : Form, IValidatble
    {

        #region Designer

        private System.ComponentModel.IContainer components;
        private Panel panel1;
        public Label lblDescription;
        private Label lblType;
        private Label lblTypeTitle;
        private GroupBox gbDefine;
        private TextBox tbUserDefined;
        private Panel StoredValuesPanel;
        private RadioButton chkUserDefinedValue;
        private Button btnOK;
        private Button btnCancel;
        /// <summary>
        /// Read only by the parameterless Initialize to set the timeout check box; the ReturnValue
        /// path uses ReturnValue.UseBranchWhenTimeout instead.
        /// </summary>
        public bool useBranchWhenTimeout;
        /// <summary>
        /// Assigned to cmbCustomCondition.SelectedValue when a CustomCondition ReturnValue is
        /// loaded, so it has to match a Number in the conditions table to select anything.
        /// </summary>
        public int selectedConditionId;
        private Label lblError;
        private CheckBox cbUseBranchWhenTimeout;
        private Label lblConditionType;
        public ComboBox cmbConditionType;
        private GroupBox grbGeneral;
        private RadioButton chkCustomCondition;
        private Panel CustomConditionPanel;
        private Panel UserDefinedValuesPanel;
        private ComboBox cmbCustomCondition;
        private RadioButton chkStoredValue;
        private ComboBox cmbStoredValues;

        /// <summary>
        /// Held as object and cast to ReturnValue where used; if it is another type, Initialize
        /// returns early and OK writes nothing back.
        /// </summary>
        private object _sender;
        private object _senderTheme;
        /// <summary>
        /// Created lazily by the Dal property and reused for every lookup in the form.
        /// </summary>
        private DAL dal;
        /// <summary>
        /// Filled once by ConditionDataTable and kept for the form's lifetime.
        /// </summary>
        private DataTable dtCondition;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.panel1 = new Panel();
            this.lblDescription = new Label();
            this.chkStoredValue = new RadioButton();
            this.lblType = new Label();
            this.lblTypeTitle = new Label();
            this.gbDefine = new GroupBox();
            this.CustomConditionPanel = new Panel();
            this.cmbCustomCondition = new ComboBox();
            this.UserDefinedValuesPanel = new Panel();
            this.cmbConditionType = new ComboBox();
            this.tbUserDefined = new TextBox();
            this.lblConditionType = new Label();
            this.lblError = new Label();
            this.chkCustomCondition = new RadioButton();
            this.cbUseBranchWhenTimeout = new CheckBox();
            this.StoredValuesPanel = new Panel();
            this.cmbStoredValues = new ComboBox();
            this.chkUserDefinedValue = new RadioButton();
            this.btnOK = new Button();
            this.btnCancel = new Button();
            this.grbGeneral = new GroupBox();
            this.panel1.SuspendLayout();
            this.gbDefine.SuspendLayout();
            this.CustomConditionPanel.SuspendLayout();
            this.UserDefinedValuesPanel.SuspendLayout();
            this.StoredValuesPanel.SuspendLayout();
            this.grbGeneral.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = SystemColors.Info;
            this.panel1.Controls.Add(this.lblDescription);
            this.panel1.Location = new Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new Size(415, 40);
            this.panel1.TabIndex = 18;
            // 
            // lblDescription
            // 
            this.lblDescription.AutoSize = true;
            this.lblDescription.Location = new Point(3, 3);
            this.lblDescription.MaximumSize = new Size(260, 37);
            this.lblDescription.Name = "lblDescription";
            this.lblDescription.Size = new Size(75, 13);
            this.lblDescription.TabIndex = 0;
            this.lblDescription.Text = "No description";
            // 
            // chkStoredValue
            // 
            this.chkStoredValue.AutoSize = true;
            this.chkStoredValue.Checked = true;
            this.chkStoredValue.Location = new Point(6, 20);
            this.chkStoredValue.Name = "chkStoredValue";
            this.chkStoredValue.Size = new Size(114, 17);
            this.chkStoredValue.TabIndex = 19;
            this.chkStoredValue.TabStop = true;
            this.chkStoredValue.Text = "Predefined Values:";
            this.chkStoredValue.UseVisualStyleBackColor = true;
            this.chkStoredValue.CheckedChanged += new EventHandler(this.chkStoredValue_CheckedChanged);
            // 
            // lblType
            // 
            this.lblType.AutoSize = true;
            this.lblType.Location = new Point(79, 16);
            this.lblType.Name = "lblType";
            this.lblType.Size = new Size(66, 13);
            this.lblType.TabIndex = 21;
            this.lblType.Text = "ReturnValue";
            // 
            // lblTypeTitle
            // 
            this.lblTypeTitle.AutoSize = true;
            this.lblTypeTitle.Location = new Point(6, 16);
            this.lblTypeTitle.Name = "lblTypeTitle";
            this.lblTypeTitle.Size = new Size(67, 13);
            this.lblTypeTitle.TabIndex = 20;
            this.lblTypeTitle.Text = "Activity type:";
            // 
            // gbDefine
            // 
            this.gbDefine.Controls.Add(this.CustomConditionPanel);
            this.gbDefine.Controls.Add(this.UserDefinedValuesPanel);
            this.gbDefine.Controls.Add(this.chkCustomCondition);
            this.gbDefine.Controls.Add(this.cbUseBranchWhenTimeout);
            this.gbDefine.Controls.Add(this.StoredValuesPanel);
            this.gbDefine.Controls.Add(this.chkUserDefinedValue);
            this.gbDefine.Controls.Add(this.chkStoredValue);
            this.gbDefine.Location = new Point(6, 86);
            this.gbDefine.Name = "gbDefine";
            this.gbDefine.Size = new Size(391, 443);
            this.gbDefine.TabIndex = 22;
            this.gbDefine.TabStop = false;
            this.gbDefine.Text = "Settings";
            // 
            // CustomConditionPanel
            // 
            this.CustomConditionPanel.BorderStyle = BorderStyle.FixedSingle;
            this.CustomConditionPanel.Controls.Add(this.cmbCustomCondition);
            this.CustomConditionPanel.Location = new Point(6, 329);
            this.CustomConditionPanel.Name = "CustomConditionPanel";
            this.CustomConditionPanel.Size = new Size(376, 86);
            this.CustomConditionPanel.TabIndex = 29;
            // 
            // cmbCustomCondition
            // 
            this.cmbCustomCondition.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cmbCustomCondition.FormattingEnabled = true;
            this.cmbCustomCondition.Location = new Point(90, 12);
            this.cmbCustomCondition.Name = "cmbCustomCondition";
            this.cmbCustomCondition.Size = new Size(245, 21);
            this.cmbCustomCondition.TabIndex = 4;
            // 
            // UserDefinedValuesPanel
            // 
            this.UserDefinedValuesPanel.BorderStyle = BorderStyle.FixedSingle;
            this.UserDefinedValuesPanel.Controls.Add(this.cmbConditionType);
            this.UserDefinedValuesPanel.Controls.Add(this.tbUserDefined);
            this.UserDefinedValuesPanel.Controls.Add(this.lblConditionType);
            this.UserDefinedValuesPanel.Controls.Add(this.lblError);
            this.UserDefinedValuesPanel.Location = new Point(6, 158);
            this.UserDefinedValuesPanel.Name = "UserDefinedValuesPanel";
            this.UserDefinedValuesPanel.Size = new Size(376, 141);
            this.UserDefinedValuesPanel.TabIndex = 28;
            // 
            // cmbConditionType
            // 
            this.cmbConditionType.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cmbConditionType.FormattingEnabled = true;
            this.cmbConditionType.Location = new Point(90, 10);
            this.cmbConditionType.Name = "cmbConditionType";
            this.cmbConditionType.Size = new Size(245, 21);
            this.cmbConditionType.TabIndex = 25;
            // 
            // tbUserDefined
            // 
            this.tbUserDefined.Location = new Point(90, 39);
            this.tbUserDefined.Multiline = true;
            this.tbUserDefined.Name = "tbUserDefined";
            this.tbUserDefined.Size = new Size(245, 74);
            this.tbUserDefined.TabIndex = 22;
            // 
            // lblConditionType
            // 
            this.lblConditionType.AutoSize = true;
            this.lblConditionType.Location = new Point(6, 14);
            this.lblConditionType.Name = "lblConditionType";
            this.lblConditionType.Size = new Size(77, 13);
            this.lblConditionType.TabIndex = 26;
            this.lblConditionType.Text = "Condition type:";
            // 
            // lblError
            // 
            this.lblError.AutoSize = true;
            this.lblError.ForeColor = Color.Red;
            this.lblError.Location = new Point(87, 120);
            this.lblError.Name = "lblError";
            this.lblError.Size = new Size(122, 13);
            this.lblError.TabIndex = 23;
            this.lblError.Text = "This is a reserved value.";
            this.lblError.Visible = false;
            // 
            // chkCustomCondition
            // 
            this.chkCustomCondition.AutoSize = true;
            this.chkCustomCondition.Location = new Point(6, 305);
            this.chkCustomCondition.Name = "chkCustomCondition";
            this.chkCustomCondition.Size = new Size(110, 17);
            this.chkCustomCondition.TabIndex = 27;
            this.chkCustomCondition.Text = "Custom Condition:";
            this.chkCustomCondition.UseVisualStyleBackColor = true;
            this.chkCustomCondition.CheckedChanged += new EventHandler(this.chkCustomCondition_CheckedChanged);
            // 
            // cbUseBranchWhenTimeout
            // 
            this.cbUseBranchWhenTimeout.AutoSize = true;
            this.cbUseBranchWhenTimeout.Location = new Point(6, 420);
            this.cbUseBranchWhenTimeout.Name = "cbUseBranchWhenTimeout";
            this.cbUseBranchWhenTimeout.Size = new Size(166, 17);
            this.cbUseBranchWhenTimeout.TabIndex = 24;
            this.cbUseBranchWhenTimeout.Text = "Use this branch when timeout";
            this.cbUseBranchWhenTimeout.UseVisualStyleBackColor = true;
            // 
            // StoredValuesPanel
            // 
            this.StoredValuesPanel.BorderStyle = BorderStyle.FixedSingle;
            this.StoredValuesPanel.Controls.Add(this.cmbStoredValues);
            this.StoredValuesPanel.Location = new Point(6, 43);
            this.StoredValuesPanel.Name = "StoredValuesPanel";
            this.StoredValuesPanel.Size = new Size(376, 86);
            this.StoredValuesPanel.TabIndex = 21;
            // 
            // cmbStoredValues
            // 
            this.cmbStoredValues.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cmbStoredValues.FormattingEnabled = true;
            this.cmbStoredValues.Items.AddRange(new object[] {
            "Failure",
            "False",
            "No Response",
            "Response",
            "Success",
            "True"});
            this.cmbStoredValues.Location = new Point(90, 12);
            this.cmbStoredValues.Name = "cmbStoredValues";
            this.cmbStoredValues.Size = new Size(245, 21);
            this.cmbStoredValues.TabIndex = 2;
            // 
            // chkUserDefinedValue
            // 
            this.chkUserDefinedValue.AutoSize = true;
            this.chkUserDefinedValue.Location = new Point(6, 134);
            this.chkUserDefinedValue.Name = "chkUserDefinedValue";
            this.chkUserDefinedValue.Size = new Size(125, 17);
            this.chkUserDefinedValue.TabIndex = 20;
            this.chkUserDefinedValue.Text = "User Defined Values:";
            this.chkUserDefinedValue.UseVisualStyleBackColor = true;
            this.chkUserDefinedValue.CheckedChanged += new EventHandler(this.chkUserDefinedValue_CheckedChanged);
            // 
            // btnOK
            // 
            this.btnOK.Location = new Point(323, 535);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new Size(75, 23);
            this.btnOK.TabIndex = 23;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new Point(248, 535);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new Size(75, 23);
            this.btnCancel.TabIndex = 24;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
            // 
            // grbGeneral
            // 
            this.grbGeneral.Controls.Add(this.lblTypeTitle);
            this.grbGeneral.Controls.Add(this.lblType);
            this.grbGeneral.Location = new Point(6, 46);
            this.grbGeneral.Name = "grbGeneral";
            this.grbGeneral.Size = new Size(391, 41);
            this.grbGeneral.TabIndex = 25;
            this.grbGeneral.TabStop = false;
            this.grbGeneral.Text = "General";
            // 
            // FormReturnValue
            // 
            this.ClientSize = new Size(415, 560);
            this.ControlBox = false;
            this.Controls.Add(this.grbGeneral);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.gbDefine);
            this.Controls.Add(this.panel1);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.Name = "FormReturnValue";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "FormReturnValue";
            this.Load += new EventHandler(this.FormReturnValue_Load);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.gbDefine.ResumeLayout(false);
            this.gbDefine.PerformLayout();
            this.CustomConditionPanel.ResumeLayout(false);
            this.UserDefinedValuesPanel.ResumeLayout(false);
            this.UserDefinedValuesPanel.PerformLayout();
            this.StoredValuesPanel.ResumeLayout(false);
            this.grbGeneral.ResumeLayout(false);
            this.grbGeneral.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        #region Cosntruction, Initialization & Destruction

        /// <summary>
        /// variables for global use and view
        /// </summary>
        public bool useStoredValues = true;
        /// <summary>
        /// Seed for the predefined-value combo and, in the parameterless path, for the user-defined
        /// text or the custom condition to preselect; an empty value becomes Accept during
        /// initialization.
        /// </summary>
        public string value = "";
        public string selectedConditionType = string.Empty;
        /// <summary>
        /// Order here is the order of the condition type list. Equals, Not Equals, Contains, Not
        /// Contains, Regex and Formula get their own formula shapes in BuildFormula; the comparison
        /// operators fall to its infix default.
        /// </summary>
        public string[] conditionTypes = { "Equals", "Not Equals", "Contains", "Not Contains", ">", ">=", "<", "<=", "Regex","Formula" };

        /// <summary>
        /// constructor
        /// </summary>
        public FormReturnValue()
        {
            InitializeComponent();
            Initialize();

        }

        /// <summary>
        /// constructor override
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="senderTheme"></param>
        public FormReturnValue(object sender, object senderTheme)
        {
            InitializeComponent();

            _sender = sender;
            _senderTheme = senderTheme;

            // The cast gives null for a sender that is not a ReturnValue, which Initialize treats
            // as nothing to load.
            Initialize(_sender as ReturnValue);
        }

        /// <summary>
        /// initialize based on data from returnValue
        /// </summary>
        /// <param name="returnValue"></param>
        private void Initialize(ReturnValue returnValue)
        {
            if (returnValue == null)
            {
                return;
            }
            // A Text value not marked as stored is reloaded as a user-defined value, and this
            // changes the ReturnValue object itself, not only the controls.
            if (returnValue.Type == ValueType.Text && !returnValue.UseStoredValue)
            {
                returnValue.Type = ValueType.UserDefinedValue;
            }
            #region condition types

            // Clears the list before refilling, so the repeated calls from the constructor and
            // Load do not duplicate the condition types.
            if (cmbConditionType.Items.Count >= 0)
            {
                cmbConditionType.Items.Clear();
            }

            for (int i = 0; i < conditionTypes.Length; i++)
            {
                cmbConditionType.Items.Add(conditionTypes[i]);
            }

            if (string.IsNullOrEmpty(selectedConditionType))
            {
                selectedConditionType = "Equal";
            }
            // The chained assignment replaces the default set just above, so both the field and
            // the combo end up holding returnValue.ConditionType.
            cmbConditionType.Text = selectedConditionType = returnValue.ConditionType;

            #endregion

            #region Stored Values

            if (string.IsNullOrEmpty(value))
            {
                value = "Accept";
            }
            cmbStoredValues.Text = value;

            #endregion

            #region custom conditions

            // Bound to the cached table with Name displayed and Number as the value, which the
            // CustomCondition case below relies on when it sets SelectedValue.
            cmbCustomCondition.DataSource = ConditionDataTable;
            cmbCustomCondition.DisplayMember = "Name";
            cmbCustomCondition.ValueMember = "Number";

            #endregion
            switch (returnValue.Type)
            {
               
                case ValueType.StoredValue:
                    // Unchecking an already checked radio before checking it forces CheckedChanged
                    // to fire, so the handler's panel enabling and clearing runs even when the
                    // radio was checked already; the same step is used in each case.
                    if (chkStoredValue.Checked)
                    {
                        chkStoredValue.Checked = false;
                    }

                    chkStoredValue.Checked =true;
                    cmbStoredValues.Text = returnValue.Value;
                    cmbConditionType.SelectedIndex = -1;
                    cmbCustomCondition.SelectedIndex = -1;
                    break;
                case ValueType.UserDefinedValue:
                    if (chkUserDefinedValue.Checked)
                    {
                        chkUserDefinedValue.Checked = false;
                    }
                    chkUserDefinedValue.Checked =true;
                    tbUserDefined.Text = returnValue.Value;
                    cmbStoredValues.SelectedIndex = -1;
                    cmbCustomCondition.SelectedIndex = -1;
                    break;
                case ValueType.CustomCondition:
                    if (chkCustomCondition.Checked)
                    {
                        chkCustomCondition.Checked = false;
                    }
                    chkCustomCondition.Checked = true;
                    cmbCustomCondition.SelectedValue = selectedConditionId;
                    cmbStoredValues.SelectedIndex = -1;
                    cmbConditionType.SelectedIndex = -1;
                    break;
            }

            // Only sets the box when true; otherwise it keeps its unchecked designer state.
            if (returnValue.UseBranchWhenTimeout)
            {
                cbUseBranchWhenTimeout.Checked = true;
            }
        }


        /// <summary>
        /// Initialize all variables
        /// </summary>
        private void Initialize()
        {
            #region custom conditions



            // Unlike the ReturnValue path, this fills the custom condition list item by item
            // instead of binding it, so any earlier items are cleared first.
            if (cmbCustomCondition.Items.Count > 0)
            {
                cmbCustomCondition.Items.Clear();
            }

            #endregion

            #region condition types

            if (cmbConditionType.Items.Count > 0)
            {
                cmbConditionType.Items.Clear();
            }

            for (int i = 0; i < conditionTypes.Length; i++ )
            {
                cmbConditionType.Items.Add(conditionTypes[i]);
            }

            if (string.IsNullOrEmpty(selectedConditionType))
            {
                selectedConditionType = "Equal";
            }
            cmbConditionType.Text = selectedConditionType;

            #endregion

            #region Stored Values

            if (string.IsNullOrEmpty(value))
            {
                value = "Accept";
            }
            cmbStoredValues.Text = value;

            #endregion

            #region custom conditions

            DataTable dataTable = Dal.GetConditions();

            int currentConditionIndex = -1;

            int temp;
            string conditionName;
            // Each row's first column is parsed as a condition number and turned into a name
            // through DAL; rows whose first column is not an integer are skipped. A name equal to
            // value records its index; for example, a match on the third name added gives index 2.
            foreach (DataRow drCondition in dataTable.Rows)
            {
                if (int.TryParse(drCondition[0].ToString(), out temp))
                {
                    conditionName = Dal.GetConditionName(temp);
                    this.cmbCustomCondition.Items.Add(conditionName);

                    if (value.Equals(conditionName))
                    {
                        currentConditionIndex = cmbCustomCondition.Items.Count - 1;
                    }
                }
            }
            if (currentConditionIndex > -1)
            {
                cmbCustomCondition.SelectedIndex = currentConditionIndex;
            }

            #endregion

            // Chooses the predefined or user-defined mode from useStoredValues, with the same
            // uncheck-then-check step so the handler runs; this path never selects the custom
            // condition mode.
            if (useStoredValues)
            {
                if (chkStoredValue.Checked)
                {
                    chkStoredValue.Checked = false;
                }
                chkStoredValue.Checked = true;

                cmbStoredValues.Text = value;
                tbUserDefined.Text = "";
            }
            else
            {
                if (chkUserDefinedValue.Checked)
                {
                    chkUserDefinedValue.Checked = false;
                }
                chkUserDefinedValue.Checked =true;

                tbUserDefined.Text = value;
            }

            cbUseBranchWhenTimeout.Checked = useBranchWhenTimeout;
        }

        #endregion

        #region GUI Events

        /// <summary>
        /// disables controls for predefined values except that one
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkStoredValue_CheckedChanged(object sender, EventArgs e)
        {
            // Enables only the predefined panel and clears the condition type, custom condition
            // and user text, so OK does not pick up values left from another mode.
            if (chkStoredValue.Checked)
            {
                StoredValuesPanel.Enabled = true;
                UserDefinedValuesPanel.Enabled = false;
                CustomConditionPanel.Enabled = false;

                cmbCustomCondition.SelectedIndex = -1;
                cmbConditionType.SelectedIndex = -1;
                tbUserDefined.Text = "";

            }
        }

        /// <summary>
        /// disables controls for predefined values except that one
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkUserDefinedValue_CheckedChanged(object sender, EventArgs e)
        {
            // Leaves cmbConditionType and tbUserDefined untouched because this mode reads both.
            if (chkUserDefinedValue.Checked)
            {
                StoredValuesPanel.Enabled = false;
                UserDefinedValuesPanel.Enabled = true;
                CustomConditionPanel.Enabled = false;

                cmbCustomCondition.SelectedIndex = -1;
                cmbStoredValues.SelectedIndex = -1;

            }
        }

        /// <summary>
        /// disables controls for predefined values except that one
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void chkCustomCondition_CheckedChanged(object sender, EventArgs e)
        {
            // Clears the condition type too, so a custom condition is saved with an empty
            // ConditionType.
            if (chkCustomCondition.Checked)
            {
                StoredValuesPanel.Enabled = false;
                UserDefinedValuesPanel.Enabled = false;
                CustomConditionPanel.Enabled = true;

                cmbConditionType.SelectedIndex = -1;
                tbUserDefined.Text = "";
                cmbStoredValues.SelectedIndex = -1;

            }
        }



        /// <summary>
        /// cancel click event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.Close();
        }



        /// <summary>
        /// user clicks ok button
        /// events:
        /// 1. checks value
        /// 2. update sender
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // Validate throws instead of returning false, so this becomes true only when the
            // active mode's check passes; on an exception the message box shows and the dialog
            // stays open.
            bool isActivityValid = false;

            try
            {
                //check if valid
                isActivityValid = Validate();

                //update sender
                ReturnValue returnValue = _sender as ReturnValue;
                if (returnValue != null)
                {
                    // The checked radio decides which controls are read, and ConditionNumber -1
                    // marks the two non-custom modes. The predefined formula looks like
                    // =Equals(&&&,Success), without the quotes that BuildFormula adds.
                    if (chkStoredValue.Checked)
                    {
                        returnValue.UseStoredValue = true;
                        returnValue.UseCustomeCondition = false;
                        returnValue.Value = cmbStoredValues.Text;
                        returnValue.Type = ValueType.StoredValue;
                        returnValue.ConditionNumber = -1;
                        returnValue.Formula = string.Format("=Equals(&&&,{0})", cmbStoredValues.Text);
                    }
                    else if (chkUserDefinedValue.Checked)
                    {
                        returnValue.UseStoredValue = false;
                        returnValue.UseCustomeCondition = false;
                        returnValue.Value = tbUserDefined.Text;
                        returnValue.ConditionNumber = -1;
                        returnValue.Type = ValueType.UserDefinedValue;
                        returnValue.Formula = BuildFormula();
                    }
                    else if (chkCustomCondition.Checked)
                    {
                        returnValue.UseStoredValue = false;
                        returnValue.UseCustomeCondition = true;
                        returnValue.Type = ValueType.CustomCondition;
                        // The id is looked up from the displayed name through DAL rather than read
                        // from SelectedValue.
                        returnValue.ConditionNumber = Dal.GetConditionId(cmbCustomCondition.Text);
                        returnValue.Value = cmbCustomCondition.Text;
                    }
                    returnValue.UseBranchWhenTimeout = cbUseBranchWhenTimeout.Checked;
                    // Written in every mode; in the predefined and custom modes the radio handlers
                    // have already cleared this combo's selection.
                    returnValue.ConditionType = cmbConditionType.Text;
                    returnValue.IsValid = isActivityValid;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // The designer is redrawn when the form was built with one; with the
                // parameterless constructor senderTheme is null and the form just closes.
                if (isActivityValid)
                {
                    if (_senderTheme != null)
                    {
                        ((ReturnValueDesigner)_senderTheme).Invalidate();
                    }
                    this.Close();
                }
            }
        }

        /// <summary>
        /// Load event
        /// sets properties
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void FormReturnValue_Load(object sender, EventArgs e)
        {
            // The Load sender is this form, so this repeats Initialize with its own _sender; after
            // the parameterless constructor _sender is null and Initialize returns at once.
            FormReturnValue formReturnValue = sender as FormReturnValue;
            if (formReturnValue != null)
            {
                ReturnValue returnValue = formReturnValue._sender as ReturnValue;

                Initialize(returnValue);
            }
        }

     

        #endregion

        #region Helper functions

        /// <summary>
        /// builds the formula assigned to this action
        /// </summary>
        /// <returns></returns>
        private string BuildFormula()
        {
            // Returns an empty string when no condition type is selected. For example, Contains
            // with abc gives =Contains("&&&","abc"), Regex gives =Regex("&&&","abc"), Formula
            // returns the text unchanged, and > with 5 falls to the default and gives =&&& > 5.
            string result = string.Empty;
            if (!string.IsNullOrEmpty(cmbConditionType.Text))
            {
                switch (cmbConditionType.Text)
                {
                    case "Equals":
                    case "Not Equals":
                    case "Contains":
                    case "Not Contains":
                        result = string.Format("={0}(\"&&&\",\"{1}\")",cmbConditionType.Text, tbUserDefined.Text);
                        break;
                    case "Formula":
                        result = tbUserDefined.Text;
                        break;
                    case "Regex":
                        result = string.Format("=Regex(\"&&&\",\"{0}\")", tbUserDefined.Text);
                        break;
                    default:
                        result = string.Format("=&&& {0} {1}", cmbConditionType.Text, tbUserDefined.Text);
                        break;
                }
            }
            return result;
        }

        #endregion

        #region Data functions

        /// <summary>
        /// Creates the DAL on first use; later reads return the same instance for conditions, names
        /// and ids.
        /// </summary>
        protected DAL Dal
        {
            get
            {
                if (dal == null)
                {
                    dal = new DAL(-1);
                }
                return dal;
            }
        }

        /// <summary>
        /// Fetches the conditions once; later reads return that same table even if the data changes
        /// while the form is open.
        /// </summary>
        protected DataTable ConditionDataTable
        {
            get
            {
                if (dtCondition == null)
                {
                    dtCondition = Dal.GetConditions();
                }
                return dtCondition;
            }
        }
        #endregion
        /// <summary>
        /// validates data in the controls
        /// </summary>
        /// <returns>true if all fields are valid and don't threaten to throw exceptions,
        /// false otherwise.</returns>
        private bool Validate()
        {
            #region stored value

            // Checks only the active mode's control text, and each failure throws with a message
            // for the OK handler instead of returning false.
            if (chkStoredValue.Checked)
            {
                if (string.IsNullOrEmpty(cmbStoredValues.Text))
                {
                    throw new Exception("stored value cannot be empty");
                }
            }

            #endregion

            #region user defined value

            if (chkUserDefinedValue.Checked)
            {
                if (string.IsNullOrEmpty(tbUserDefined.Text))
                {
                    throw new Exception("user value cannot be empty");
                }
            }

            #endregion

            #region custom condition

            if (chkCustomCondition.Checked)
            {
                if (string.IsNullOrEmpty(cmbCustomCondition.Text))
                {
                    throw new Exception("custom condition cannot be empty");
                }
            }

            #endregion

            return true;
        }

        /// <summary>
        /// The interface member returns the inherited Form.Validate result; the field checks in the
        /// private Validate run only from btnOK_Click.
        /// </summary>
        bool IValidatble.Validate()
        {
            return base.Validate();
        }
    }
}
