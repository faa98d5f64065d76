using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// User name and password to act with on a host or a web service.
    /// </summary>
    public partial class UserControlCredentials : UserControl
    {
        private Label lblUserName;
        private Label lblPassword;
        private TextBox txtUserName;
        private TextBox txtPassword;

        public UserControlCredentials()
        {
            lblUserName = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 6), Text = "User name:" };
            lblPassword = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 34), Text = "Password:" };
            txtUserName = new TextBox { Name = "txtUserName", Location = new System.Drawing.Point(80, 3), Size = new System.Drawing.Size(130, 20) };
            txtPassword = new TextBox { Name = "txtPassword", Location = new System.Drawing.Point(80, 31), Size = new System.Drawing.Size(130, 20), UseSystemPasswordChar = true };
            Controls.AddRange(new Control[] { lblUserName, txtUserName, lblPassword, txtPassword });
            Size = new System.Drawing.Size(217, 60);
        }

        public string UserName
        {
            get { return txtUserName.Text; }
            set { txtUserName.Text = value; }
        }

        public string Password
        {
            get { return txtPassword.Text; }
            set { txtPassword.Text = value; }
        }
    }
}
