namespace ActivityLibrary
{
    partial class FormSQLQuery
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.ucSqlStatement1 = new ActivityLibraryUserControls.UCSqlStatement();
            this.dbConnectionString = new System.Windows.Forms.Label();
            this.UCconnectionString = new System.Windows.Forms.TextBox();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(533, 105);
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.UCconnectionString);
            this.gbSettings.Controls.Add(this.dbConnectionString);
            this.gbSettings.Controls.Add(this.ucSqlStatement1);
            this.gbSettings.Size = new System.Drawing.Size(519, 214);
            // 
            // ucSqlStatement1
            // 
            this.ucSqlStatement1.Location = new System.Drawing.Point(4, 19);
            this.ucSqlStatement1.Name = "ucSqlStatement1";
            this.ucSqlStatement1.Size = new System.Drawing.Size(508, 137);
            this.ucSqlStatement1.SqlStatement = "";
            this.ucSqlStatement1.TabIndex = 16;
            // 
            // dbConnectionString
            // 
            this.dbConnectionString.AutoSize = true;
            this.dbConnectionString.ForeColor = System.Drawing.Color.Black;
            this.dbConnectionString.Location = new System.Drawing.Point(6, 159);
            this.dbConnectionString.Name = "dbConnectionString";
            this.dbConnectionString.Size = new System.Drawing.Size(140, 13);
            this.dbConnectionString.TabIndex = 17;
            this.dbConnectionString.Text = "Database Connection String";
            // 
            // UCconnectionString
            // 
            this.UCconnectionString.Location = new System.Drawing.Point(9, 180);
            this.UCconnectionString.Name = "UCconnectionString";
            this.UCconnectionString.Size = new System.Drawing.Size(503, 20);
            this.UCconnectionString.TabIndex = 20;
            // 
            // FormSQLQuery
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(534, 352);
            this.Name = "FormSQLQuery";
            this.Text = "FormSQLQuery";
            this.Load += new System.EventHandler(this.FormSQLQuery_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion
        private ActivityLibraryUserControls.UCSqlStatement ucSqlStatement1;
        private System.Windows.Forms.TextBox UCconnectionString;
        private System.Windows.Forms.Label dbConnectionString;



    }
}
