using System.Data;
using System.Windows.Forms;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// The message to send: typed in (subject and body) or taken from a template; optionally with
    /// a read receipt and a voice recording.
    /// </summary>
    public partial class UCBaseCommunicateMessage : UserControl
    {
        private RadioButton rbOpenMessage;
        private RadioButton rbTemplate;
        private Label lblSubject;
        private TextBox txtSubject;
        private TextBox txtBody;
        private ComboBox cmbTemplate;
        private CheckBox cbSendRN;
        private CheckBox cbVoiceRecord;
        private string templateName = string.Empty;
        private object templateId;

        public UCBaseCommunicateMessage()
        {
            rbOpenMessage = new RadioButton { Text = "Message", Location = new System.Drawing.Point(3, 3), AutoSize = true, Checked = true };
            rbTemplate = new RadioButton { Text = "Template", Location = new System.Drawing.Point(100, 3), AutoSize = true };
            cmbTemplate = new ComboBox { Name = "cmbTemplate", DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(190, 1), Size = new System.Drawing.Size(150, 21), Enabled = false };
            lblSubject = new Label { Text = "Subject:", AutoSize = true, Location = new System.Drawing.Point(3, 31) };
            txtSubject = new TextBox { Name = "txtSubject", Location = new System.Drawing.Point(60, 28), Size = new System.Drawing.Size(280, 20) };
            txtBody = new TextBox { Name = "txtBody", Multiline = true, ScrollBars = ScrollBars.Vertical, Location = new System.Drawing.Point(3, 54), Size = new System.Drawing.Size(337, 80) };
            cbSendRN = new CheckBox { Text = "Read receipt", AutoSize = true, Location = new System.Drawing.Point(3, 140) };
            cbVoiceRecord = new CheckBox { Text = "Record voice", AutoSize = true, Location = new System.Drawing.Point(120, 140), Visible = false };
            rbTemplate.CheckedChanged += (s, e) => { cmbTemplate.Enabled = rbTemplate.Checked; FillTemplates(); };
            cmbTemplate.SelectedIndexChanged += (s, e) => { if (cmbTemplate.SelectedIndex >= 0) { templateName = cmbTemplate.Text; templateId = cmbTemplate.SelectedValue; } };
            Controls.AddRange(new Control[] { rbOpenMessage, rbTemplate, cmbTemplate, lblSubject, txtSubject, txtBody, cbSendRN, cbVoiceRecord });
            Size = new System.Drawing.Size(345, 165);
        }

        public MessageTypes MessageType
        {
            get { return rbTemplate.Checked ? MessageTypes.TemplateMessage : MessageTypes.OpenMessage; }
            set { (value == MessageTypes.TemplateMessage ? rbTemplate : rbOpenMessage).Checked = true; }
        }

        public string MsgSubject
        {
            get { return txtSubject.Text; }
            set { txtSubject.Text = value; }
        }

        public string MsgBody
        {
            get { return txtBody.Text; }
            set { txtBody.Text = value; }
        }

        public string MsgTemplateName
        {
            get { return templateName; }
            set { templateName = value ?? string.Empty; if (cmbTemplate.DataSource != null) cmbTemplate.SelectedIndex = cmbTemplate.FindStringExact(templateName); }
        }

        public object MsgTemplateId
        {
            get { return templateId; }
        }

        public bool IsSendRN
        {
            get { return cbSendRN.Checked; }
            set { cbSendRN.Checked = value; }
        }

        public bool IsVoiceRecord
        {
            get { return cbVoiceRecord.Checked; }
            set { cbVoiceRecord.Checked = value; }
        }

        public bool IsMsgSubjectEnabled
        {
            get { return txtSubject.Enabled; }
            set { txtSubject.Enabled = value; }
        }

        public bool IsMsgBodyEnabled
        {
            get { return txtBody.Enabled; }
            set { txtBody.Enabled = value; }
        }

        public bool IsSendRNVisible
        {
            get { return cbSendRN.Visible; }
            set { cbSendRN.Visible = value; }
        }

        public bool IsVoiceRecordVisible
        {
            get { return cbVoiceRecord.Visible; }
            set { cbVoiceRecord.Visible = value; }
        }

        private void FillTemplates()
        {
            if (!rbTemplate.Checked || cmbTemplate.DataSource != null)
                return;
            using (DAL dataAccessLayer = new DAL())
            {
                DataSet templates = dataAccessLayer.GetTemplates();
                if (templates == null || templates.Tables.Count == 0)
                    return;
                cmbTemplate.DisplayMember = "Name";
                cmbTemplate.ValueMember = "Number";
                cmbTemplate.DataSource = templates.Tables[0];
            }
            MsgTemplateName = templateName;
        }
    }
}
