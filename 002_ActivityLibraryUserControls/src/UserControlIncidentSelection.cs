/*
 * Lets the user either update the current incident or pick another one by type, name and
 * classification. Two radio buttons toggle a group box that holds the incident type and base
 * incident information controls. A type change is pushed into the base information control.
 * IncidentNumber reports -1 for the current incident; otherwise it looks the number up through the
 * data layer from the chosen name and classification. The type, name and classification setters
 * only apply while "another incident" is checked, so callers must set IncidentNumber to a value
 * other than -1 first.
 */
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    public class UserControlIncidentSelection : UserControl
    {
        private System.ComponentModel.IContainer components;
        private GroupBox gbOtherIncident;
        private UCBaseIncidentInformation ucBaseIncidentInformation1;
        private UCIncidentType ucIncidentType1;
        public RadioButton rbAnotherIncident;
        public RadioButton rbCurrentIncident;

        public UserControlIncidentSelection()
        {
            InitializeComponent();

            // Runs the handler once so the group box state matches the initially checked radio
            // button.
            rbCurrentIncident_CheckedChanged(this, System.EventArgs.Empty);
        }

        #region Events
        private void rbCurrentIncident_CheckedChanged(object sender, System.EventArgs e)
        {
            // Only disables the box; enabling is left to the other button's handler when it
            // becomes checked.
            if ((rbCurrentIncident.Checked))
            {
                gbOtherIncident.Enabled = false;
            }           
        }

        private void rbAnotherIncident_CheckedChanged(object sender, System.EventArgs e)
        {
            if (rbAnotherIncident.Checked)
            {
                gbOtherIncident.Enabled = true;
            }
            else
            {
                // Leaving "another incident" resets the chosen type to 0.
                ucIncidentType1.IncidentType = 0;
            }
        }

        private void ucIncidentType1_IncidentTypeChanged(object sender, System.EventArgs e)
        {
        
            // Keeps the base information control's type in step with the selected type.
            ucBaseIncidentInformation1.IncidentType = ucIncidentType1.IncidentType;
        }
        #endregion

        #region Properties
        /// <value>The incident number.</value>
        public int IncidentNumber
        {
            get 
            {
                int incidentNumber = -1;

                // -1 stands for the current incident, so no lookup is made.
                if (rbCurrentIncident.Checked)
                {
                    return incidentNumber;
                }
                
                using (DAL DataAccessLayer = new DAL())
                {
                    // Name number and classification can each be -1 when unparsable; they are
                    // passed to the lookup as they are.
                    incidentNumber = DataAccessLayer.GetIncidentNumber(this.IncidentNameNumber, this.IncidentClassification);
                }

                return incidentNumber;
            }
            set
            {
                // Only -1 is special. Any other value just switches to "another incident" without
                // storing the number, which the getter later derives from name and classification.
                if (value == -1)
                {
                    rbCurrentIncident.Checked = true;
                }
                else
                {
                    rbAnotherIncident.Checked = true;                    
                }
            }
        }

        /// <value>The type of the incident.</value>
        public int IncidentType
        {
            get 
            {
                return ucIncidentType1.IncidentType;
            }
            set
            {
                // Ignored while the current incident is selected.
                if (rbAnotherIncident.Checked)                
                {
                    ucIncidentType1.IncidentType = value;
                }
            }
        }

        /// <value>The incident name number.</value>
        public int IncidentNameNumber
        {
            get 
            {               
                object incidentNameValues = ucBaseIncidentInformation1.IncidentNameValue;

                int _IncidentNameNumber = -1;

                // The value is parsed from its text: "42" yields 42, while null or "abc" yields
                // -1. TryParse leaves 0 on failure, so the reset to -1 is needed.
                if (incidentNameValues == null || !int.TryParse(incidentNameValues.ToString(), out _IncidentNameNumber))
                {
                    _IncidentNameNumber = -1;
                }
                 
                return _IncidentNameNumber;  
            }
            set
            {
                if (rbAnotherIncident.Checked)
                {
                    ucBaseIncidentInformation1.IncidentNameValue = value;
                }
            }
        }

        /// <value>The incident classification.</value>
        public int IncidentClassification
        {
            get 
            {              
                object firstClassification = ucBaseIncidentInformation1.IncidentClassificationValue;

                int _IncidentClassification = -1;

                // Same rule as the name number: null or non-integer text becomes -1.
                if (firstClassification == null || !int.TryParse(firstClassification.ToString(), out _IncidentClassification))
                {
                    _IncidentClassification = -1;
                }
                
                return _IncidentClassification;
            }
            set
            {
                if (rbAnotherIncident.Checked)
                {
                    ucBaseIncidentInformation1.IncidentClassificationValue = value;
                }
            }
        }
        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.gbOtherIncident = new GroupBox();
            this.ucBaseIncidentInformation1 = new UCBaseIncidentInformation();
            this.ucIncidentType1 = new UCIncidentType();
            this.rbAnotherIncident = new RadioButton();
            this.rbCurrentIncident = new RadioButton();
            this.gbOtherIncident.SuspendLayout();
            this.SuspendLayout();
            // 
            // gbOtherIncident
            // 
            this.gbOtherIncident.AutoSize = true;
            this.gbOtherIncident.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            this.gbOtherIncident.Controls.Add(this.ucBaseIncidentInformation1);
            this.gbOtherIncident.Controls.Add(this.ucIncidentType1);
            this.gbOtherIncident.Dock = DockStyle.Bottom;
            this.gbOtherIncident.Enabled = false;
            this.gbOtherIncident.Location = new System.Drawing.Point(0, 54);
            this.gbOtherIncident.Name = "gbOtherIncident";
            this.gbOtherIncident.Size = new System.Drawing.Size(313, 155);
            this.gbOtherIncident.TabIndex = 5;
            this.gbOtherIncident.TabStop = false;
            // 
            // ucBaseIncidentInformation1
            // 
            this.ucBaseIncidentInformation1.Cursor = Cursors.Default;
            this.ucBaseIncidentInformation1.IncidentClassificationValue = null;
            this.ucBaseIncidentInformation1.IncidentNameValue = null;
            this.ucBaseIncidentInformation1.IncidentType = 0;
            this.ucBaseIncidentInformation1.Location = new System.Drawing.Point(17, 78);
            this.ucBaseIncidentInformation1.Name = "ucBaseIncidentInformation1";
            this.ucBaseIncidentInformation1.Size = new System.Drawing.Size(267, 58);
            this.ucBaseIncidentInformation1.TabIndex = 2;
            // 
            // ucIncidentType1
            // 
            this.ucIncidentType1.Cursor = Cursors.Default;
            this.ucIncidentType1.IncidentType = 0;
            this.ucIncidentType1.Location = new System.Drawing.Point(6, 8);
            this.ucIncidentType1.Name = "ucIncidentType1";
            this.ucIncidentType1.Size = new System.Drawing.Size(182, 63);
            this.ucIncidentType1.TabIndex = 1;
            this.ucIncidentType1.IncidentTypeChanged += new System.EventHandler(this.ucIncidentType1_IncidentTypeChanged);
            // 
            // rbAnotherIncident
            // 
            this.rbAnotherIncident.AutoSize = true;
            this.rbAnotherIncident.Location = new System.Drawing.Point(6, 29);
            this.rbAnotherIncident.Name = "rbAnotherIncident";
            this.rbAnotherIncident.Size = new System.Drawing.Size(123, 17);
            this.rbAnotherIncident.TabIndex = 4;
            this.rbAnotherIncident.TabStop = true;
            this.rbAnotherIncident.Text = "Use another incident";
            this.rbAnotherIncident.UseVisualStyleBackColor = true;
            this.rbAnotherIncident.CheckedChanged += new System.EventHandler(this.rbAnotherIncident_CheckedChanged);
            // 
            // rbCurrentIncident
            // 
            this.rbCurrentIncident.AutoSize = true;
            this.rbCurrentIncident.Checked = true;
            this.rbCurrentIncident.Location = new System.Drawing.Point(6, 5);
            this.rbCurrentIncident.Name = "rbCurrentIncident";
            this.rbCurrentIncident.Size = new System.Drawing.Size(136, 17);
            this.rbCurrentIncident.TabIndex = 3;
            this.rbCurrentIncident.TabStop = true;
            this.rbCurrentIncident.Text = "Update current incident";
            this.rbCurrentIncident.UseVisualStyleBackColor = true;
            this.rbCurrentIncident.CheckedChanged += new System.EventHandler(this.rbCurrentIncident_CheckedChanged);
            // 
            // UserControlIncidentSelection
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.gbOtherIncident);
            this.Controls.Add(this.rbAnotherIncident);
            this.Controls.Add(this.rbCurrentIncident);
            this.Name = "UserControlIncidentSelection";
            this.Size = new System.Drawing.Size(313, 209);
            this.gbOtherIncident.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
