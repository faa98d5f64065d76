using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a Wait step: how long to wait.
    /// </summary>
    internal partial class FormWait : FormBaseWithTimeout
    {
        private Wait _sender;
        private WaitDesigner _senderTheme;

        public FormWait(Wait sender, WaitDesigner senderTheme)
        {
            _sender = sender;
            _senderTheme = senderTheme;
            ((ActivityLibraryUserControls.UserControlGeneralWithTimeout)userControlGeneral1).WithContinue = false;
            gbSettings.Visible = false;
            ClientSize = new System.Drawing.Size(314, 160);
            btnOk.Click += new EventHandler(btnOk_Click);
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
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
