using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// The "General" group of an activity dialog: the activity's description. Derived controls add
    /// their fields to gbGeneral.
    /// </summary>
    public partial class UserControlGeneral : UserControl
    {
        protected GroupBox gbGeneral;
        private Label lblDescription;
        private TextBox txtDescription;

        public UserControlGeneral()
        {
            gbGeneral = new GroupBox();
            lblDescription = new Label();
            txtDescription = new TextBox();
            gbGeneral.SuspendLayout();
            SuspendLayout();
            lblDescription.AutoSize = true;
            lblDescription.Location = new System.Drawing.Point(6, 22);
            lblDescription.Text = "Description:";
            txtDescription.Location = new System.Drawing.Point(87, 19);
            txtDescription.Size = new System.Drawing.Size(170, 20);
            txtDescription.Name = "txtDescription";
            gbGeneral.Controls.Add(lblDescription);
            gbGeneral.Controls.Add(txtDescription);
            gbGeneral.Location = new System.Drawing.Point(3, 3);
            gbGeneral.Size = new System.Drawing.Size(263, 48);
            gbGeneral.Text = "General";
            Controls.Add(gbGeneral);
            Size = new System.Drawing.Size(275, 57);
            gbGeneral.ResumeLayout(false);
            ResumeLayout(false);
        }

        public string ActivityDescription
        {
            get { return txtDescription.Text; }
            set { txtDescription.Text = value; }
        }
    }
}
