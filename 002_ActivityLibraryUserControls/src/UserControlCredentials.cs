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

        // The password as it is kept (044's encryptor text): the definitions store it, discovery decodes it.
        public string Password
        {
            get { return new EyeShare_Encr.EyeShare_Encr().Enc(txtPassword.Text, 0); }
            set
            {
                // A text that isn't the encryptor's (the designer's placeholder) is shown as it is.
                try { txtPassword.Text = string.IsNullOrEmpty(value) ? "" : new EyeShare_Encr.EyeShare_Encr().Deco(value, 0); }
                catch (System.ArgumentNullException) { txtPassword.Text = value; }
            }
        }
    }
}
