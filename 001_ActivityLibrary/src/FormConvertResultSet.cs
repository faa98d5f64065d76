using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a result set conversion: the value (a result set in memory) to convert.
    /// </summary>
    internal partial class FormConvertResultSet : FormBase
    {
        private BaseActivityWithValue _sender;
        private Label lblValue;
        private TextBox txtValue;

        public FormConvertResultSet(BaseActivityWithValue sender)
        {
            _sender = sender;
            lblValue = new Label { AutoSize = true, Location = new System.Drawing.Point(6, 25), Text = "Value:" };
            txtValue = new TextBox { Name = "txtValue", Location = new System.Drawing.Point(80, 22), Size = new System.Drawing.Size(210, 20) };
            gbSettings.Controls.AddRange(new Control[] { lblValue, txtValue });
            ClientSize = new System.Drawing.Size(314, 160);
            btnOk.Click += new EventHandler(btnOk_Click);
        }

        public string Value
        {
            get { return txtValue.Text; }
            set { txtValue.Text = value; }
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrEmpty(Value))
            {
                MessageBox.Show("Value cannot be empty", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            _sender.Value = Value;
            _sender.IsValid = true;
            Close();
        }
    }
}
