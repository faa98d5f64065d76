/*
 * Dialog that edits an UpdateIncidentEvent activity. An incident selection control holds the
 * incident number, type, name number and classification, and a multiline box holds the new event
 * text. Load fills both from the activity, and OK validates, copies all five values back and
 * closes. Validation throws on the first missing value; the OK handler catches it, shows the
 * message, sets IsValid to false and leaves the form open.
 */
using System;
using System.Windows.Forms;
using ActivityLibraryUserControls;

namespace ActivityLibrary.Forms
{
    public class FormUpdateIncidentEvent : FormBase, Interfaces.IValidatble
    {
        private UpdateIncidentEvent m_activity;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.TextBox txtNewEvent;
        private System.Windows.Forms.Label label1;
        private UserControlIncidentSelection userControlIncidentSelection1;

        public FormUpdateIncidentEvent(UpdateIncidentEvent activity)
        {
            m_activity = activity;
            InitializeComponent();
        }

        private void FormUpdateIncidentEvent_Load(object sender, EventArgs e)
        {
            // The control's setters receive the activity's stored values here, replacing the -1
            // and 0 defaults set in InitializeComponent.
            userControlIncidentSelection1.IncidentNumber = m_activity.IncidentNumber;
            userControlIncidentSelection1.IncidentType = m_activity.Type;
            userControlIncidentSelection1.IncidentNameNumber = m_activity.Number;
            userControlIncidentSelection1.IncidentClassification = m_activity.Classification;
            NewEvent = m_activity.NewEvent;
        }        

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {

                m_activity.IsValid = ((Interfaces.IValidatble)this).Validate();
                if (m_activity.IsValid == true)
                {
                    m_activity.IncidentNumber = userControlIncidentSelection1.IncidentNumber;
                    m_activity.Type = userControlIncidentSelection1.IncidentType;
                    m_activity.Number = userControlIncidentSelection1.IncidentNameNumber;
                    m_activity.Classification = userControlIncidentSelection1.IncidentClassification;
                    m_activity.NewEvent = NewEvent;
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

        public string NewEvent
        {
            get { return txtNewEvent.Text; }
            set { txtNewEvent.Text = value; }
        }

        bool Interfaces.IValidatble.Validate()
        {
            #region Oversight for PC-2164

            // A negative incident number, such as the designer's initial -1, skips the selection
            // checks below, so in that case only the new event text is required.
            if (userControlIncidentSelection1.IncidentNumber >= 0)
            {
                // A missing name is reported only for type 0 or type 1. For example, number 3,
                // name number -1 and type 1 throws the process message, while any other type
                // passes this step.
                if (userControlIncidentSelection1.IncidentNameNumber < 0)
                {
                    if (userControlIncidentSelection1.IncidentType == 0)
                    {
                        throw new Exception("Device name is missing.");
                    }

                    if (userControlIncidentSelection1.IncidentType == 1)
                    {
                        throw new Exception("Process name is missing.");
                    }
                }

                // Classification is required for any chosen incident, even when the name is
                // present.
                if (userControlIncidentSelection1.IncidentClassification < 0)
                {
                    throw new Exception("Incident classification is missing.");
                }
            }

            #endregion
            // Checked after the incident fields, so an incident error is reported first; the event
            // text is required whether or not an incident is chosen.
            if (string.IsNullOrEmpty(this.NewEvent))
            {
                throw new Exception("New event value is missing");
            }
            return true;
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
            this.label1 = new System.Windows.Forms.Label();
            this.txtNewEvent = new System.Windows.Forms.TextBox();
            this.userControlIncidentSelection1 = new ActivityLibraryUserControls.UserControlIncidentSelection();
            this.gbSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbSettings
            // 
            this.gbSettings.Controls.Add(this.userControlIncidentSelection1);
            this.gbSettings.Controls.Add(this.txtNewEvent);
            this.gbSettings.Controls.Add(this.label1);
            this.gbSettings.Size = new System.Drawing.Size(548, 321);
            // 
            // btnOk
            // 
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // userControlGeneral1
            // 
            this.userControlGeneral1.Size = new System.Drawing.Size(562, 105);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(7, 237);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(63, 13);
            this.label1.TabIndex = 3;
            this.label1.Text = "New Event:";
            // 
            // txtNewEvent
            // 
            this.txtNewEvent.Location = new System.Drawing.Point(77, 237);
            this.txtNewEvent.Multiline = true;
            this.txtNewEvent.Name = "txtNewEvent";
            this.txtNewEvent.Size = new System.Drawing.Size(456, 78);
            this.txtNewEvent.TabIndex = 4;
            // 
            // userControlIncidentSelection1
            // 
            this.userControlIncidentSelection1.IncidentClassification = -1;
            this.userControlIncidentSelection1.IncidentNameNumber = -1;
            this.userControlIncidentSelection1.IncidentNumber = -1;
            this.userControlIncidentSelection1.IncidentType = 0;
            this.userControlIncidentSelection1.Location = new System.Drawing.Point(10, 20);
            this.userControlIncidentSelection1.Name = "userControlIncidentSelection1";
            this.userControlIncidentSelection1.Size = new System.Drawing.Size(523, 209);
            this.userControlIncidentSelection1.TabIndex = 5;
            // 
            // FormUpdateIncidentEvent
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(563, 459);
            this.Name = "FormUpdateIncidentEvent";
            this.Text = "FormUpdateIncidentEvent";
            this.Load += new System.EventHandler(this.FormUpdateIncidentEvent_Load);
            this.gbSettings.ResumeLayout(false);
            this.gbSettings.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        #endregion
    }
}
