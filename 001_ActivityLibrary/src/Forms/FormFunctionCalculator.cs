/*
 * Dialog that edits a FunctionCalculator activity's formula: Load fills a multiline text box with
 * the activity's formula, and OK copies the text back and closes only after validation passes. The
 * activity's IsValid flag records the outcome of each OK press, including any exception raised
 * during the attempt.
 */
using System;

namespace ActivityLibrary.Forms
{
    public class FormFunctionCalculator : FormBase, Interfaces.IValidatble
    {
        /// <summary>
        /// Activity being edited; the form reads it on Load and writes to it only from the OK
        /// handler.
        /// </summary>
        private FunctionCalculator m_activity;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.TextBox txtFormula;
        private System.Windows.Forms.Label lblFormula;

        public FormFunctionCalculator(FunctionCalculator activity)
        {
            InitializeComponent();
            m_activity = activity;
        }

        private void FormFunctionCalculator_Load(object sender, EventArgs e)
        {
            txtFormula.Text = m_activity.Formula;
        }        

        /// <summary>
        /// This function checks the values and passes to the activity
        /// </summary>
        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                // Validate is an explicit interface implementation, so it can only be reached
                // through the interface cast.
                m_activity.IsValid = ((Interfaces.IValidatble)this).Validate();
                if (m_activity.IsValid == true)
                {
                    m_activity.Formula = txtFormula.Text;
                    Close();
                }
            }
            catch (Exception ex)
            {
                m_activity.IsValid = false;
                System.Windows.Forms.MessageBox.Show(ex.Message, "Error",
                    System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// This function validates the form fields
        /// </summary>
        bool Interfaces.IValidatble.Validate()
        {
            bool retVal = false;

            // An empty box shows its own message and returns false, so the OK handler leaves the
            // form open without touching the formula; no exception is thrown here, so the OK
            // handler's catch does not run for this case.
            if (string.IsNullOrEmpty(txtFormula.Text) == true)
            {
                System.Windows.Forms.MessageBox.Show("Please Formula text is empty","Error",
                    System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
            else
            {
                retVal = true;
            }

            return retVal;
        }

        #region Code

        #region Windows Form Designer generated code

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
            this.lblFormula = new System.Windows.Forms.Label();
            this.txtFormula = new System.Windows.Forms.TextBox();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.txtFormula);
            this.gbSettings.Controls.Add(this.lblFormula);
            this.gbSettings.Size = new System.Drawing.Size(400, 108);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(414, 105);
            // 
            // lblFormula
            // 
            this.lblFormula.AutoSize = true;
            this.lblFormula.Location = new System.Drawing.Point(7, 20);
            this.lblFormula.Name = "lblFormula";
            this.lblFormula.Size = new System.Drawing.Size(47, 13);
            this.lblFormula.TabIndex = 0;
            this.lblFormula.Text = "Formula:";
            // 
            // txtFormula
            // 
            this.txtFormula.Location = new System.Drawing.Point(61, 20);
            this.txtFormula.Multiline = true;
            this.txtFormula.Name = "txtFormula";
            this.txtFormula.Size = new System.Drawing.Size(333, 82);
            this.txtFormula.TabIndex = 1;
            // 
            // FormFunctionCalculator
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(415, 263);
            this.Name = "FormFunctionCalculator";
            this.Text = "Calculate Formula";
            this.Load += new System.EventHandler(this.FormFunctionCalculator_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        #endregion
    }
}
