using System;
using System.Windows.Forms;
using ActivityLibraryUserControls;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a device check: the host, the credentials and the status to look for.
    /// </summary>
    public partial class FormDevice : FormBase
    {
        private Device _sender;
        private DeviceDesigner _senderTheme;
        protected UCHostNameList ucHostNameList1;
        protected UserControlCredentials userControlCredentials1;
        private Label lblStatus;
        private TextBox txtStatus;
        public string DeviceName;
        public string selectedDeviceStatus;
        public string selectedHostName;
        public string userName;
        public string password;

        public FormDevice(Device sender, DeviceDesigner senderTheme)
        {
            _sender = sender;
            _senderTheme = senderTheme;
            ucHostNameList1 = new UCHostNameList { Location = new System.Drawing.Point(4, 19) };
            userControlCredentials1 = new UserControlCredentials { Location = new System.Drawing.Point(4, 45) };
            lblStatus = new Label { AutoSize = true, Location = new System.Drawing.Point(6, 112), Text = "Status:" };
            txtStatus = new TextBox { Name = "txtStatus", Location = new System.Drawing.Point(84, 109), Size = new System.Drawing.Size(130, 20) };
            gbSettings.Controls.AddRange(new Control[] { ucHostNameList1, userControlCredentials1, lblStatus, txtStatus });
            ClientSize = new System.Drawing.Size(314, 300);
            Load += new EventHandler(FormDevice_Load);
            btnOk.Click += new EventHandler(btnOk_Click);
        }

        private void FormDevice_Load(object sender, EventArgs e)
        {
            gbSettings.Text = DeviceName;
            ucHostNameList1.HostName = selectedHostName;
            userControlCredentials1.UserName = userName;
            userControlCredentials1.Password = password;
            txtStatus.Text = selectedDeviceStatus;
        }

        /// <summary>Checks the fields and copies them to the activity; throws on an empty host.</summary>
        protected virtual void SaveTo(Device device)
        {
            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
                throw new Exception("Host name cannot be empty");
            device.HostName = ucHostNameList1.HostName;
            device.UserName = userControlCredentials1.UserName;
            device.Password = userControlCredentials1.Password;
            device.SelectedDeviceStatus = txtStatus.Text;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                SaveTo(_sender);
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
