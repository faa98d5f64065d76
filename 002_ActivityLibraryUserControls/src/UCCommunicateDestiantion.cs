using System;
using System.Data;
using System.Windows.Forms;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// Who a message goes to: a user, a shift (policy) at a level, or the operator. RecipientId
    /// is the user's or shift's number.
    /// </summary>
    public partial class UCCommunicateDestiantion : UserControl
    {
        private RadioButton rbUser;
        private RadioButton rbPolicy;
        private RadioButton rbOperator;
        private ComboBox cmbRecipient;
        private Label lblShiftLevel;
        private NumericUpDown nudShiftLevel;
        private string recipientName = string.Empty;
        private object recipientId;

        public UCCommunicateDestiantion()
        {
            rbUser = new RadioButton { Text = "User", Location = new System.Drawing.Point(3, 3), AutoSize = true, Checked = true };
            rbPolicy = new RadioButton { Text = "Shift", Location = new System.Drawing.Point(80, 3), AutoSize = true };
            rbOperator = new RadioButton { Text = "Operator", Location = new System.Drawing.Point(157, 3), AutoSize = true };
            cmbRecipient = new ComboBox { Name = "cmbRecipient", DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(3, 28), Size = new System.Drawing.Size(180, 21) };
            lblShiftLevel = new Label { Text = "Level:", AutoSize = true, Location = new System.Drawing.Point(190, 31) };
            nudShiftLevel = new NumericUpDown { Minimum = 1, Maximum = 20, Value = 1, Location = new System.Drawing.Point(230, 28), Size = new System.Drawing.Size(40, 20) };
            rbUser.CheckedChanged += (s, e) => FillRecipients();
            rbPolicy.CheckedChanged += (s, e) => FillRecipients();
            rbOperator.CheckedChanged += (s, e) => FillRecipients();
            cmbRecipient.SelectedIndexChanged += (s, e) => { if (cmbRecipient.SelectedIndex >= 0) { recipientName = cmbRecipient.Text; recipientId = cmbRecipient.SelectedValue; } };
            Controls.AddRange(new Control[] { rbUser, rbPolicy, rbOperator, cmbRecipient, lblShiftLevel, nudShiftLevel });
            Size = new System.Drawing.Size(275, 55);
        }

        public DestinationTypes DestinationType
        {
            get { return rbPolicy.Checked ? DestinationTypes.Policy : rbOperator.Checked ? DestinationTypes.Operator : DestinationTypes.User; }
            set { (value == DestinationTypes.Policy ? rbPolicy : value == DestinationTypes.Operator ? rbOperator : rbUser).Checked = true; FillRecipients(); }
        }

        public string RecipientName
        {
            get { return recipientName; }
            set { recipientName = value ?? string.Empty; SelectRecipient(); }
        }

        public object RecipientId
        {
            get { return recipientId; }
            set { recipientId = value; }
        }

        public string ShiftLevel
        {
            get { return nudShiftLevel.Value.ToString(); }
            set { int level; if (int.TryParse(value, out level) && level >= 1 && level <= 20) nudShiftLevel.Value = level; }
        }

        /// <summary>Whether a shift can be chosen as the destination.</summary>
        public bool EnableGroupSelect
        {
            get { return rbPolicy.Enabled; }
            set { rbPolicy.Enabled = value; }
        }

        /// <summary>Throws when a user or a shift destination has no recipient.</summary>
        public bool ValidateData()
        {
            if (DestinationType != DestinationTypes.Operator && string.IsNullOrEmpty(RecipientName))
                throw new Exception("Please select a recipient");
            return true;
        }

        private void FillRecipients()
        {
            cmbRecipient.DataSource = null;
            cmbRecipient.Enabled = !rbOperator.Checked;
            lblShiftLevel.Visible = nudShiftLevel.Visible = rbPolicy.Checked;
            if (rbOperator.Checked)
                return;
            using (DAL dataAccessLayer = new DAL())
            {
                DataSet recipients = rbPolicy.Checked ? dataAccessLayer.GetDuties() : dataAccessLayer.GetUsers();
                if (recipients == null || recipients.Tables.Count == 0)
                    return;
                cmbRecipient.DisplayMember = "Name";
                cmbRecipient.ValueMember = "Number";
                cmbRecipient.DataSource = recipients.Tables[0];
            }
            SelectRecipient();
        }

        private void SelectRecipient()
        {
            string name = recipientName;
            cmbRecipient.SelectedIndex = cmbRecipient.DataSource == null ? -1 : cmbRecipient.FindStringExact(name);
            recipientName = name;
        }
    }
}
