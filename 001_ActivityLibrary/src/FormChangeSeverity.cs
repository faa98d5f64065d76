using System;
using System.Data;
using System.Windows.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a severity change: raise it (-1), lower it (-2) or set one of the severities.
    /// </summary>
    internal partial class FormChangeSeverity : FormBase
    {
        private ChangeSeverity _sender;
        private ChangeSeverityDesigner _senderTheme;
        private RadioButton rbIncrease;
        private RadioButton rbDecrease;
        private RadioButton rbSet;
        private ComboBox cmbSeverity;
        public int severityNumber;

        public FormChangeSeverity(ChangeSeverity sender, ChangeSeverityDesigner senderTheme)
        {
            _sender = sender;
            _senderTheme = senderTheme;
            rbIncrease = new RadioButton { AutoSize = true, Location = new System.Drawing.Point(6, 19), Text = "Increase severity" };
            rbDecrease = new RadioButton { AutoSize = true, Location = new System.Drawing.Point(6, 42), Text = "Decrease severity" };
            rbSet = new RadioButton { AutoSize = true, Location = new System.Drawing.Point(6, 65), Text = "Set severity:" };
            cmbSeverity = new ComboBox { Name = "cmbSeverity", DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(110, 64), Size = new System.Drawing.Size(150, 21) };
            rbSet.CheckedChanged += (s, e) => cmbSeverity.Enabled = rbSet.Checked;
            gbSettings.Controls.AddRange(new Control[] { rbIncrease, rbDecrease, rbSet, cmbSeverity });
            ClientSize = new System.Drawing.Size(314, 230);
            Load += new EventHandler(FormChangeSeverity_Load);
            btnOk.Click += new EventHandler(btnOk_Click);
        }

        private void FormChangeSeverity_Load(object sender, EventArgs e)
        {
            using (DAL dal = new DAL(1))
            {
                DataTable severities = dal.GetSeverityList();
                cmbSeverity.DisplayMember = "Name";
                cmbSeverity.ValueMember = "Number";
                cmbSeverity.DataSource = severities;
            }
            (severityNumber == -1 ? rbIncrease : severityNumber == -2 ? rbDecrease : rbSet).Checked = true;
            cmbSeverity.Enabled = rbSet.Checked;
            if (rbSet.Checked)
                cmbSeverity.SelectedValue = severityNumber;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            if (rbSet.Checked && cmbSeverity.SelectedValue == null)
            {
                MessageBox.Show("Please select a severity", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            _sender.SeverityNumber = rbIncrease.Checked ? -1 : rbDecrease.Checked ? -2 : Convert.ToInt32(cmbSeverity.SelectedValue);
            _sender.IsValid = true;
            _senderTheme.Invalidate();
            Close();
        }
    }
}
