using System.ComponentModel;
using System.Windows.Forms;
using ActivityLibrary.BuilderResources;

namespace ActivityLibrary.Forms
{
    partial class FormSetCellValue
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
            lblVarName = new System.Windows.Forms.Label();
            txtVarName = new System.Windows.Forms.TextBox();
            lblRow = new System.Windows.Forms.Label();
            txtRow = new System.Windows.Forms.TextBox();
            lblCol = new System.Windows.Forms.Label();
            txtCol = new System.Windows.Forms.TextBox();
            lblValue = new System.Windows.Forms.Label();
            txtValue = new System.Windows.Forms.TextBox();
            gbSettings.SuspendLayout();
            SuspendLayout();
            // 
            // gbSettings
            // 
            gbSettings.Controls.Add(txtValue);
            gbSettings.Controls.Add(lblValue);
            gbSettings.Controls.Add(txtCol);
            gbSettings.Controls.Add(lblCol);
            gbSettings.Controls.Add(txtRow);
            gbSettings.Controls.Add(lblRow);
            gbSettings.Controls.Add(txtVarName);
            gbSettings.Controls.Add(lblVarName);
            gbSettings.Size = new System.Drawing.Size(379, 155);
            // 
            // btnOk
            // 
            btnOk.Click += new System.EventHandler(btnOk_Click);
            // 
            // lblVarName
            // 
            lblVarName.AutoSize = true;
            lblVarName.Location = new System.Drawing.Point(7, 35);
            lblVarName.Name = "lblVarName";
            lblVarName.Size = new System.Drawing.Size(77, 13);
            lblVarName.TabIndex = 0;
            lblVarName.Text = "Variable name:";
            // 
            // txtVarName
            // 
            txtVarName.Location = new System.Drawing.Point(98, 32);
            txtVarName.Name = "txtVarName";
            txtVarName.Size = new System.Drawing.Size(265, 20);
            txtVarName.TabIndex = 1;
            // 
            // lblRow
            // 
            lblRow.AutoSize = true;
            lblRow.Location = new System.Drawing.Point(7, 62);
            lblRow.Name = "lblRow";
            lblRow.Size = new System.Drawing.Size(70, 13);
            lblRow.TabIndex = 2;
            lblRow.Text = "Row number:";
            // 
            // txtRow
            // 
            txtRow.Location = new System.Drawing.Point(98, 62);
            txtRow.Name = "txtRow";
            txtRow.Size = new System.Drawing.Size(265, 20);
            txtRow.TabIndex = 3;
            // 
            // lblCol
            // 
            lblCol.AutoSize = true;
            lblCol.Location = new System.Drawing.Point(7, 88);
            lblCol.Name = "lblCol";
            lblCol.Size = new System.Drawing.Size(83, 13);
            lblCol.TabIndex = 4;
            lblCol.Text = "Column number:";
            // 
            // txtCol
            // 
            txtCol.Location = new System.Drawing.Point(98, 89);
            txtCol.Name = "txtCol";
            txtCol.Size = new System.Drawing.Size(265, 20);
            txtCol.TabIndex = 5;
            // 
            // lblValue
            // 
            lblValue.AutoSize = true;
            lblValue.Location = new System.Drawing.Point(7, 115);
            lblValue.Name = "lblValue";
            lblValue.Size = new System.Drawing.Size(62, 13);
            lblValue.TabIndex = 6;
            lblValue.Text = "New Value:";
            // 
            // txtValue
            // 
            txtValue.Location = new System.Drawing.Point(98, 116);
            txtValue.Name = "txtValue";
            txtValue.Size = new System.Drawing.Size(265, 20);
            txtValue.TabIndex = 7;
            // 
            // FormSetCellValue
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(394, 293);
            Name = "FormSetCellValue";
            Text = "FormSetCellValue";
            Load += new System.EventHandler(FormSetCellValue_Load);
            gbSettings.ResumeLayout(false);
            gbSettings.PerformLayout();
            ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TextBox txtVarName;
        private System.Windows.Forms.Label lblVarName;
        private System.Windows.Forms.TextBox txtValue;
        private System.Windows.Forms.Label lblValue;
        private System.Windows.Forms.TextBox txtCol;
        private System.Windows.Forms.Label lblCol;
        private System.Windows.Forms.TextBox txtRow;
        private System.Windows.Forms.Label lblRow;
    }
}
