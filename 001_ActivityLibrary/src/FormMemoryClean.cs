/*
 * Lets the user pick a memory scope and a variable name for a memory-clean activity and saves them
 * onto that activity. Before showing the form, the caller fills selectedScope and
 * selectedVariableName. On Load, those values are copied into the combo box and text box. When OK
 * is pressed, the name is checked, the combo text is parsed into the MemoryScope enum, and the
 * values are written to the activity. The activity's designer is then redrawn and the form closes.
 * Any exception is shown in a message box and leaves the form open.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace ActivityLibrary
{
    public class FormMemoryClean : FormBase, Interfaces.IValidatble
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Label lblScope;
        private System.Windows.Forms.ComboBox cmbScope;
        private System.Windows.Forms.TextBox txtVariableName;
        private System.Windows.Forms.Label lblVariableName;
        public string selectedVariableName;
        public string selectedScope;
        /// <summary>
        /// The activity that has been dragged on the workflow form and is opening this form
        /// </summary>
        private MemoryClean _sender;
        /// <summary>
        /// The user designer interface of the activity
        /// </summary>
        private MemoryCleanDesigner _senderTheme;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

    

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.lblScope = new System.Windows.Forms.Label();
            this.cmbScope = new System.Windows.Forms.ComboBox();
            this.lblVariableName = new System.Windows.Forms.Label();
            this.txtVariableName = new System.Windows.Forms.TextBox();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.txtVariableName);
            this.gbSettings.Controls.Add(this.lblVariableName);
            this.gbSettings.Controls.Add(this.cmbScope);
            this.gbSettings.Controls.Add(this.lblScope);
            this.gbSettings.Size = new System.Drawing.Size(375, 87);
            // 
            // btnOk
            // 
            this.btnOk.Location = new System.Drawing.Point(313, 3);
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(233, 3);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(389, 105);
            // 
            // lblScope
            // 
            this.lblScope.AutoSize = true;
            this.lblScope.Location = new System.Drawing.Point(6, 28);
            this.lblScope.Name = "lblScope";
            this.lblScope.Size = new System.Drawing.Size(79, 13);
            this.lblScope.TabIndex = 0;
            this.lblScope.Text = "Memory scope:";
            // 
            // cmbScope
            // 
            this.cmbScope.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbScope.FormattingEnabled = true;
            this.cmbScope.Items.AddRange(new object[] {
            "Workflow",
            "Global"});
            this.cmbScope.Location = new System.Drawing.Point(91, 25);
            this.cmbScope.Name = "cmbScope";
            this.cmbScope.Size = new System.Drawing.Size(151, 21);
            this.cmbScope.TabIndex = 1;
            this.cmbScope.SelectedIndexChanged += new System.EventHandler(this.cmbScope_SelectedIndexChanged);
            // 
            // lblVariableName
            // 
            this.lblVariableName.AutoSize = true;
            this.lblVariableName.Location = new System.Drawing.Point(6, 59);
            this.lblVariableName.Name = "lblVariableName";
            this.lblVariableName.Size = new System.Drawing.Size(77, 13);
            this.lblVariableName.TabIndex = 2;
            this.lblVariableName.Text = "Variable name:";
            // 
            // txtVariableName
            // 
            this.txtVariableName.Location = new System.Drawing.Point(91, 56);
            this.txtVariableName.Name = "txtVariableName";
            this.txtVariableName.Size = new System.Drawing.Size(151, 20);
            this.txtVariableName.TabIndex = 3;
            // 
            // FormMemoryClean
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(390, 225);
            this.Name = "FormMemoryClean";
            this.Text = "FormMemoryClean";
            this.Load += new System.EventHandler(this.FormMemoryClean_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);
        }

       #endregion

       public FormMemoryClean()
        {
            InitializeComponent();
        }

       /// <summary>
       /// The activity and designer passed in are the ones written to and redrawn on OK. The
       /// parameterless constructor leaves both null, so OK then ends in the error message box.
       /// </summary>
       public FormMemoryClean(MemoryClean sender, MemoryCleanDesigner senderTheme)
       {
           InitializeComponent();
           _sender = sender;
           _senderTheme = senderTheme;
       }

       private void FormMemoryClean_Load(object sender, EventArgs e)
       {
           // A missing scope or the Undefined enum name counts as no saved choice, and the first
           // item, Workflow, is selected instead.
           if (!string.IsNullOrEmpty(selectedScope) && selectedScope != ActivityLibraryCommonUiInfrastructure.Enums.MemoryScope.Undefined.ToString())
                cmbScope.Text = selectedScope;
           else
               cmbScope.SelectedIndex = 0;

           txtVariableName.Text = selectedVariableName;


       }

       private void btnOk_Click(object sender, EventArgs e)
       {
             bool success = false;
            try
            {
                // An empty name makes Validate throw rather than return false. The catch shows the
                // message and success stays false, so the form stays open.
                success = Validate();
                // The combo box only offers Workflow and Global, and each item's text is parsed by
                // name into the MemoryScope enum.
                _sender.VariableScope = (ActivityLibraryCommonUiInfrastructure.Enums.MemoryScope)(Enum.Parse(typeof(ActivityLibraryCommonUiInfrastructure.Enums.MemoryScope), cmbScope.Text));
                _sender.VariableName = txtVariableName.Text;
                _sender.IsValid = success;
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (success)
                {
                    // Redraws the activity on the workflow surface so it shows the new scope and
                    // name.
                    _senderTheme.Invalidate();
                   this.Close();
                }
            }
       }

       protected bool Validate()
       {
           if (string.IsNullOrEmpty(txtVariableName.Text))
           {
               throw new Exception("Variable name cannot be empty");
           }
           else
           {
               return true;
           }
       }

       private void cmbScope_SelectedIndexChanged(object sender, EventArgs e)
       {

       }
    }
}
