using System;
using System.Windows.Forms;
using ActivityLibraryUserControls;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a WMI step: the host and credentials, the WMI namespace and the WQL query.
    /// </summary>
    internal partial class FormWMI : FormBaseWithTimeout
    {
        private WMI _sender;
        private WMIDesigner _senderTheme;
        private UCHostNameList ucHostNameList1;
        private UserControlCredentials userControlCredentials1;
        private Label lblNamespace;
        private TextBox txtNamespace;
        private Label lblQuery;
        private TextBox txtQuery;
        public string selectedHostname;
        public string userName;
        public string password;
        public string selectedNamespace;
        public string selectedQuery;

        public FormWMI(WMI sender, WMIDesigner senderTheme)
        {
            _sender = sender;
            _senderTheme = senderTheme;
            ucHostNameList1 = new UCHostNameList { Location = new System.Drawing.Point(4, 19) };
            userControlCredentials1 = new UserControlCredentials { Location = new System.Drawing.Point(4, 45) };
            lblNamespace = new Label { AutoSize = true, Location = new System.Drawing.Point(6, 112), Text = "Namespace:" };
            txtNamespace = new TextBox { Name = "txtNamespace", Location = new System.Drawing.Point(84, 109), Size = new System.Drawing.Size(210, 20) };
            lblQuery = new Label { AutoSize = true, Location = new System.Drawing.Point(6, 138), Text = "WQL query:" };
            txtQuery = new TextBox { Name = "txtQuery", Multiline = true, Location = new System.Drawing.Point(84, 135), Size = new System.Drawing.Size(210, 60) };
            gbSettings.Controls.AddRange(new Control[] { ucHostNameList1, userControlCredentials1, lblNamespace, txtNamespace, lblQuery, txtQuery });
            ClientSize = new System.Drawing.Size(314, 360);
            Load += new EventHandler(FormWMI_Load);
            btnOk.Click += new EventHandler(btnOk_Click);
        }

        private void FormWMI_Load(object sender, EventArgs e)
        {
            ucHostNameList1.HostName = selectedHostname;
            userControlCredentials1.UserName = userName;
            userControlCredentials1.Password = password;
            txtNamespace.Text = string.IsNullOrEmpty(selectedNamespace) ? @"root\CIMV2" : selectedNamespace;
            txtQuery.Text = selectedQuery;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                if (string.IsNullOrEmpty(ucHostNameList1.HostName))
                    throw new Exception("Host name cannot be empty");
                if (string.IsNullOrEmpty(txtQuery.Text))
                    throw new Exception("WQL query cannot be empty");
                _sender.HostName = ucHostNameList1.HostName;
                _sender.UserName = userControlCredentials1.UserName;
                _sender.Password = userControlCredentials1.Password;
                _sender.WmiNamespace = txtNamespace.Text;
                _sender.Query = txtQuery.Text;
                _sender.Timeout = ActivityTimeout;
                _sender.TimeInSeconds = ActivityTimeout.TotalSeconds;
                _sender.IsValid = true;
                _senderTheme.Invalidate();
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}
