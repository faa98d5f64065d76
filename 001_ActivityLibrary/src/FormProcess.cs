/*
 * Edits a Process activity in a dialog. The caller fills the public selectedProcess,
 * selectedHostName, userName and password fields, and the Load handler copies them into the text
 * box, host name list and credentials control. OK validates the process and host name, writes the
 * four values and the validity flag back onto the Process given to the constructor, redraws its
 * ProcessDesigner and closes. A validation failure is shown in a message box and the dialog stays
 * open.
 */
using System;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;

using ActivityLibrary.Interfaces;

namespace ActivityLibrary
{
    public class FormProcess : FormBase, IValidatble
    {
        #region Designer

        private System.ComponentModel.IContainer components;
        private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
        private Label lblProcessName;
        private TextBox txtProcessName;
        private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
            this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
            this.txtProcessName = new TextBox();
            this.lblProcessName = new Label();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.lblProcessName);
            this.gbSettings.Controls.Add(this.txtProcessName);
            this.gbSettings.Controls.Add(this.ucHostNameList1);
            this.gbSettings.Controls.Add(this.userControlCredentials1);
            this.gbSettings.Size = new Size(375, 140);
            this.gbSettings.TabIndex = 100;
            // 
            // btnOk
            // 
            this.btnOk.TabIndex = 5;
            this.btnOk.Click += new EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.TabIndex = 4;
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new Size(389, 105);
            this.userControlGeneral1.TabIndex = 101;
            // 
            // userControlCredentials1
            // 
            this.userControlCredentials1.Location = new Point(4, 69);
            this.userControlCredentials1.Name = "userControlCredentials1";
            this.userControlCredentials1.Password = "ENCRYPTED_PASSWORD_PLACEHOLDER";
            this.userControlCredentials1.Size = new Size(210, 60);
            this.userControlCredentials1.TabIndex = 3;
            this.userControlCredentials1.UserName = "";
            // 
            // ucHostNameList1
            // 
            this.ucHostNameList1.HostName = "%Hostname%";
            this.ucHostNameList1.Location = new Point(4, 45);
            this.ucHostNameList1.Name = "ucHostNameList1";
            this.ucHostNameList1.Size = new Size(210, 24);
            this.ucHostNameList1.TabIndex = 2;
            this.ucHostNameList1.Title = "Host name:";
            // 
            // txtProcessName
            // 
            this.txtProcessName.Location = new Point(92, 19);
            this.txtProcessName.Name = "txtProcessName";
            this.txtProcessName.Size = new Size(277, 20);
            this.txtProcessName.TabIndex = 1;
            // 
            // lblProcessName
            // 
            this.lblProcessName.AutoSize = true;
            this.lblProcessName.Location = new Point(6, 22);
            this.lblProcessName.Name = "lblProcessName";
            this.lblProcessName.Size = new Size(77, 13);
            this.lblProcessName.TabIndex = 3;
            this.lblProcessName.Text = "Process name:";
            // 
            // FormProcess
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(390, 278);
            this.Name = "FormProcess";
            this.Text = "FormProcess";
            this.Load += new EventHandler(this.FormProcess_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);
        }

        #endregion

        #region variables

        public string selectedProcess;
        public string selectedHostName;
        public string userName;
        public string password;

        /// <summary>
        /// Target of the OK handler's writes, paired with the designer redrawn afterwards; both
        /// stay null after the parameterless constructor, which leaves btnOk_Click nothing to
        /// update.
        /// </summary>
        private Process _sender;
        private ProcessDesigner _senderTheme; 

        #endregion

        #region construction, initialization & destruction

        public FormProcess()
            : base()
        {
            InitializeComponent();
        }

        public FormProcess(Process sender, ProcessDesigner senderTheme) 
            : base()
        {
            InitializeComponent();

            _sender = sender;
            _senderTheme = senderTheme;
        }

        #endregion

        #region GUI events

        private void FormProcess_Load(object sender, EventArgs e)
        {
            // A null or empty selectedHostName keeps the designer default %Hostname% in the host
            // list instead of blanking it; the other three fields are copied over unconditionally.
            if (!string.IsNullOrEmpty(selectedHostName))
            {
                ucHostNameList1.HostName = selectedHostName;
            }
            txtProcessName.Text = selectedProcess;
            userControlCredentials1.UserName = userName;
            userControlCredentials1.Password = password;
        }

        /// <summary>
        /// ok button event
        /// events:
        /// 1. check if valid input
        /// 2. update sender data
        /// 3. update element display
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnOk_Click(object sender, EventArgs e)
        {
            // Stays false unless Validate returns, and Validate throws instead of returning false,
            // so the finally block redraws and closes only after both checks pass.
            bool isActivityValid = false;

            try
            {
                //check if valid input
                isActivityValid = Validate();

                //update sender data
                _sender.ProcessName = txtProcessName.Text;
                _sender.HostName =  ucHostNameList1.HostName;
                _sender.UserName =  userControlCredentials1.UserName;
                _sender.Password = userControlCredentials1.Password;
                _sender.IsValid = isActivityValid;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if(isActivityValid)
                {
                    //update element display
                    _senderTheme.Invalidate();
                    this.Close();
                }
            }
        }

        #endregion

        #region Functions

        /// <summary>
        /// Returns true or throws with a message that the OK handler shows; it never returns false.
        /// For example, an empty process name raises the first exception before the host name is
        /// checked.
        /// </summary>
        public bool Validate()
        {
            if (string.IsNullOrEmpty(txtProcessName.Text))
            {
                throw new Exception("Process name can not be empty");
            }

            if (string.IsNullOrEmpty(ucHostNameList1.HostName))
            {
                throw new Exception("Host name cannot be empty");
            }
            return true;
        }
        #endregion
    }
}
