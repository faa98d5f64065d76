namespace ActivityLibrary
{
	partial class FormApplicationPoolRecycle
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
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.ucHostNameList1 = new ActivityLibraryUserControls.UCHostNameList();
			this.userControlCredentials1 = new ActivityLibraryUserControls.UserControlCredentials();
			this.AppNameText = new System.Windows.Forms.TextBox();
			this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
			this.gbSettings.SuspendLayout();
			this.SuspendLayout();
			// 
			// gbSettings
			// 
			this.gbSettings.Controls.Add(this.ultraLabel1);
			this.gbSettings.Controls.Add(this.AppNameText);
			this.gbSettings.Controls.Add(this.userControlCredentials1);
			this.gbSettings.Controls.Add(this.ucHostNameList1);
			this.gbSettings.Size = new System.Drawing.Size(375, 151);
			// 
			// btnOk
			// 
			this.btnOk.Location = new System.Drawing.Point(313, 3);
			this.btnOk.TabIndex = 4;
			this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Location = new System.Drawing.Point(233, 3);
			this.btnCancel.TabIndex = 3;
			// 
			// userControlGeneral1
			// 
			this.userControlGeneral1.ActivityDescription = "Stops and Starts the named application pool on the designated server.";
			this.userControlGeneral1.Size = new System.Drawing.Size(389, 105);
			// 
			// ucHostNameList1
			// 
			this.ucHostNameList1.HostName = "%Hostname%";
			this.ucHostNameList1.Location = new System.Drawing.Point(10, 51);
			this.ucHostNameList1.Name = "ucHostNameList1";
			this.ucHostNameList1.Size = new System.Drawing.Size(210, 24);
			this.ucHostNameList1.TabIndex = 1;
			this.ucHostNameList1.Title = "Host name:";
			// 
			// userControlCredentials1
			// 
			this.userControlCredentials1.Location = new System.Drawing.Point(9, 76);
			this.userControlCredentials1.Name = "userControlCredentials1";
			this.userControlCredentials1.Password = "";
			this.userControlCredentials1.Size = new System.Drawing.Size(211, 60);
			this.userControlCredentials1.TabIndex = 2;
			this.userControlCredentials1.UserName = "";
			// 
			// AppNameText
			// 
			this.AppNameText.Location = new System.Drawing.Point(99, 23);
			this.AppNameText.Name = "AppNameText";
			this.AppNameText.Size = new System.Drawing.Size(121, 20);
			this.AppNameText.TabIndex = 0;
			// 
			// ultraLabel1
			// 
			this.ultraLabel1.Location = new System.Drawing.Point(12, 23);
			this.ultraLabel1.Name = "ultraLabel1";
			this.ultraLabel1.Size = new System.Drawing.Size(73, 30);
			this.ultraLabel1.TabIndex = 3;
			this.ultraLabel1.Text = "Application Pool Name:";
			// 
			// FormApplicationPoolRecycle
			// 
			this.ActivityDescription = "Stops and Starts the named application pool on the designated server.";
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(390, 289);
			this.Name = "FormApplicationPoolRecycle";
			this.Text = "FormApplicationPoolRecycle";
			this.Load += new System.EventHandler(this.FormApplicationPoolRecycle_Load);
			this.gbSettings.ResumeLayout(false);
			this.gbSettings.PerformLayout();
			this.ResumeLayout(false);
		}
		#endregion

		private ActivityLibraryUserControls.UCHostNameList ucHostNameList1;
		private ActivityLibraryUserControls.UserControlCredentials userControlCredentials1;
		private System.Windows.Forms.TextBox AppNameText;
		private Infragistics.Win.Misc.UltraLabel ultraLabel1;
	}
}
