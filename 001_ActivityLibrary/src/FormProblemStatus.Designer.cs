using ActivityLibraryUserControls;
namespace ActivityLibrary
{
    partial class FormProblemStatus
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.ucProblemList1 = new ActivityLibraryUserControls.UCProblemList();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.ucProblemList1);
            this.gbSettings.Size = new System.Drawing.Size(375, 52);
            // 
            // btnOk
            // 
            this.btnOk.Location = new System.Drawing.Point(313, 3);
            this.btnOk.Click += new System.EventHandler(btnOk_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(233, 3);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(389, 105);
            // 
            // ucProblemList1
            // 
            this.ucProblemList1.Location = new System.Drawing.Point(6, 19);
            this.ucProblemList1.Name = "ucProblemList1";
            this.ucProblemList1.ProblemId = null;
            this.ucProblemList1.ProblemName = "";
            this.ucProblemList1.Size = new System.Drawing.Size(219, 25);
            this.ucProblemList1.TabIndex = 0;
            this.ucProblemList1.Title = "eyeShare problem:";
            // 
            // FormProblemStatus
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(390, 190);
            this.Name = "FormProblemStatus";
            this.Text = "FormProblemStatus";
            this.Load += new System.EventHandler(this.FormProblemStatus_Load);
            this.gbSettings.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private ActivityLibraryUserControls.UCProblemList ucProblemList1;
    }
}
