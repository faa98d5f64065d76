/*
 * Dialog for picking an external service by name for an ExternalTicketAction. On load it fills the
 * combo box with service names from the DAL and, when selectedExternalNumber is not zero, selects
 * the matching name. On OK it maps the chosen name back to a number and requires it to be
 * non-zero. It then writes the number and IsValid to the activity, invalidates the designer and
 * closes. A failure shows a message box and leaves the dialog open.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;

namespace ActivityLibrary
{
    public class FormExternalTicketAction : FormBase, IValidatble
    {
        private IContainer components = null;
        private Label lblExternalName;
        private ComboBox cbExternalName;

        /// <summary>
        /// Set by the caller before the form loads; 0 means no service is preselected.
        /// </summary>
        public int selectedExternalNumber;
        private ExternalTicketAction _sender;
        private ExternalTicketActionDesigner _senderTheme;
        private DAL _dal;
        private int externalNumber;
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
            this.lblExternalName = new System.Windows.Forms.Label();
            this.cbExternalName = new System.Windows.Forms.ComboBox();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.lblExternalName);
            this.gbSettings.Controls.Add(this.cbExternalName);
            this.gbSettings.Size = new System.Drawing.Size(329, 53);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // lblExternalName
            // 
            this.lblExternalName.AutoSize = true;
            this.lblExternalName.Location = new System.Drawing.Point(6, 26);
            this.lblExternalName.Name = "lblExternalName";
            this.lblExternalName.Size = new System.Drawing.Size(85, 13);
            this.lblExternalName.TabIndex = 13;
            this.lblExternalName.Text = "External service:";
            // 
            // cbExternalName
            // 
            this.cbExternalName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbExternalName.FormattingEnabled = true;
            this.cbExternalName.Location = new System.Drawing.Point(98, 23);
            this.cbExternalName.Name = "cbExternalName";
            this.cbExternalName.Size = new System.Drawing.Size(175, 21);
            this.cbExternalName.TabIndex = 14;
            // 
            // FormCloseExternalTicket
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(344, 191);
            this.Name = "FormCloseExternalTicket";
            this.Text = "FormCloseExternalTicket";
            this.Load += new System.EventHandler(this.FormExternalTicketAction_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }
        public FormExternalTicketAction()
        {
            InitializeComponent();
            _dal = new DAL(1);
        }


        public FormExternalTicketAction(ExternalTicketAction sender, ExternalTicketActionDesigner senderTheme)
        {
            InitializeComponent();
            _dal = new DAL(1);
            _sender = sender;
            _senderTheme = senderTheme;
        }

        private void FormExternalTicketAction_Load(object sender, EventArgs e)
        {            
            cbExternalName.DataSource = _dal.GetExternalServicesNames();
            cbExternalName.DisplayMember = "Name";
            cbExternalName.ValueMember = "Name";
            try
            {
                // Any lookup failure is swallowed, so the form still opens without a preselection.
                if(selectedExternalNumber != 0)
                {
                    cbExternalName.Text = _dal.GetExternalServicesName(selectedExternalNumber);
                }
            }
            catch (Exception)
            {
            }
           
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            bool valid = false;
            try
            {
                // The number is resolved before Validate runs, because Validate checks this field.
                externalNumber = _dal.GetExternalServicesNumber(cbExternalName.Text);
                valid = Validate();
                // Reached only if the lookup and the check did not throw, so the activity is left
                // unchanged on failure.
                _sender.ExternalNumber = externalNumber;
                _sender.IsValid = valid;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // Runs after both success and error, but closes the form only when the check
                // passed.
                if (valid)
                {
                    _senderTheme.Invalidate();
                    this.Close();
                }
            }
        }

        /// <summary>
        /// This private check is the one btnOk_Click calls; it signals failure by throwing, never
        /// by returning false.
        /// </summary>
        private Boolean Validate()
        {


                // Zero is treated as no service chosen.
                if (externalNumber==0)
                {
                    throw new Exception("External service can not be empty");
                }


            return true;
        }

        /// <summary>
        /// The interface method calls the inherited Form validation of the controls, not the
        /// private check above.
        /// </summary>
        bool IValidatble.Validate()
        {
            return base.Validate();
        }
    }
}
