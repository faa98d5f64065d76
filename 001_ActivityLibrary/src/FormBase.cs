using System;
using System.Windows.Forms;
using ActivityLibraryUserControls;

namespace ActivityLibrary
{
    /// <summary>
    /// Base of the activity settings dialogs: the general group (description) on top, the
    /// activity's own settings in gbSettings, and OK / Cancel below. A derived dialog handles OK.
    /// </summary>
    public partial class FormBase : Form
    {
        protected UserControlGeneral userControlGeneral1;
        protected GroupBox gbSettings;
        protected Button btnOk;
        protected Button btnCancel;
        private Panel panelButtons;
        private Label lblActivityType;

        public FormBase()
        {
            userControlGeneral1 = CreateUserControlGeneral();
            gbSettings = new GroupBox();
            panelButtons = new Panel();
            btnOk = new Button();
            btnCancel = new Button();
            lblActivityType = new Label();
            SuspendLayout();
            userControlGeneral1.Dock = DockStyle.Top;
            userControlGeneral1.Name = "userControlGeneral1";
            gbSettings.Dock = DockStyle.Fill;
            gbSettings.Name = "gbSettings";
            gbSettings.Text = "Settings";
            lblActivityType.AutoSize = true;
            lblActivityType.Location = new System.Drawing.Point(6, 8);
            btnOk.Location = new System.Drawing.Point(152, 3);
            btnOk.Name = "btnOk";
            btnOk.Text = "OK";
            btnCancel.Location = new System.Drawing.Point(233, 3);
            btnCancel.Name = "btnCancel";
            btnCancel.Text = "Cancel";
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.Click += new EventHandler(btnCancel_Click);
            panelButtons.Controls.AddRange(new Control[] { lblActivityType, btnOk, btnCancel });
            panelButtons.Dock = DockStyle.Bottom;
            panelButtons.Height = 30;
            Controls.Add(gbSettings);
            Controls.Add(userControlGeneral1);
            Controls.Add(panelButtons);
            CancelButton = btnCancel;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            ResumeLayout(false);
        }

        protected virtual UserControlGeneral CreateUserControlGeneral()
        {
            return new UserControlGeneral();
        }

        public string ActivityDescription
        {
            get { return userControlGeneral1.ActivityDescription; }
            set { userControlGeneral1.ActivityDescription = value; }
        }

        public string ActivityType
        {
            get { return lblActivityType.Text; }
            set { lblActivityType.Text = value; }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
