/*
 * Lets the user choose the incident type, name and classification for an IncidentNumberOfInstances
 * activity, or mark it as the default incident. It takes the activity and its designer as plain
 * objects in the two-argument constructor. The caller fills the public selected fields and
 * isDefault before showing the form. Load ticks the checkbox and enables or fills the user
 * controls. OK parses and checks the control values, looks up the incident number through DAL,
 * writes everything to the activity, and closes only when that succeeds. Otherwise the form stays
 * open and shows an error.
 */
using System;



using System.Windows.Forms;

using ActivityLibrary.Interfaces;





namespace ActivityLibrary

{
    public class FormIncidentNumberOfInstances : FormBase, IValidatble

    {

        private System.ComponentModel.IContainer components = null;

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

            this.groupBoxData = new System.Windows.Forms.GroupBox();

            this.ucBaseIncidentInformation1 = new ActivityLibraryUserControls.UCBaseIncidentInformation();

            this.cbDefault = new System.Windows.Forms.CheckBox();

            this.ucIncidentType1 = new ActivityLibraryUserControls.UCIncidentType();

            this.gbSettings.SuspendLayout();

            this.groupBoxData.SuspendLayout();

            this.SuspendLayout();

            // 

            // gbSettings

            // 

            this.gbSettings.Controls.Add(this.ucIncidentType1);

            this.gbSettings.Controls.Add(this.groupBoxData);

            this.gbSettings.Size = new System.Drawing.Size(493, 200);

            // 

            // btnOk

            // 

            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);

            // 

            // userControlGeneral1

            // 

            this.userControlGeneral1.Size = new System.Drawing.Size(507, 105);

            // 

            // groupBoxData

            // 

            this.groupBoxData.Controls.Add(this.ucBaseIncidentInformation1);

            this.groupBoxData.Controls.Add(this.cbDefault);

            this.groupBoxData.Location = new System.Drawing.Point(7, 81);

            this.groupBoxData.Name = "groupBoxData";

            this.groupBoxData.Size = new System.Drawing.Size(478, 113);

            this.groupBoxData.TabIndex = 26;

            this.groupBoxData.TabStop = false;

            this.groupBoxData.Text = "Information";

            // 

            // ucBaseIncidentInformation1

            // 

            this.ucBaseIncidentInformation1.Cursor = System.Windows.Forms.Cursors.Default;

            this.ucBaseIncidentInformation1.IncidentClassificationValue = null;

            this.ucBaseIncidentInformation1.IncidentNameValue = null;

            this.ucBaseIncidentInformation1.IncidentType = 0;

            this.ucBaseIncidentInformation1.IsEnabled = false;

            this.ucBaseIncidentInformation1.Location = new System.Drawing.Point(6, 19);

            this.ucBaseIncidentInformation1.Name = "ucBaseIncidentInformation1";

            this.ucBaseIncidentInformation1.Size = new System.Drawing.Size(267, 58);

            this.ucBaseIncidentInformation1.TabIndex = 5;

            // 

            // cbDefault

            // 

            this.cbDefault.AutoSize = true;

            this.cbDefault.Location = new System.Drawing.Point(12, 83);

            this.cbDefault.Name = "cbDefault";

            this.cbDefault.Size = new System.Drawing.Size(100, 17);

            this.cbDefault.TabIndex = 4;

            this.cbDefault.Text = "Default incident";

            this.cbDefault.UseVisualStyleBackColor = true;

            this.cbDefault.CheckedChanged += new System.EventHandler(this.cbDefault_CheckedChanged);

            // 

            // ucIncidentType1

            // 

            this.ucIncidentType1.IncidentType = 0;

            this.ucIncidentType1.IsEnabled = false;

            this.ucIncidentType1.Location = new System.Drawing.Point(0, 12);

            this.ucIncidentType1.Name = "ucIncidentType1";

            this.ucIncidentType1.Size = new System.Drawing.Size(488, 63);

            this.ucIncidentType1.TabIndex = 27;

            this.ucIncidentType1.IncidentTypeChanged += new System.EventHandler(this.ucIncidentType1_IncidentTypeChanged);

            // 

            // FormIncidentNumberOfInstances

            // 

            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);

            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;

            this.ClientSize = new System.Drawing.Size(508, 338);

            this.Name = "FormIncidentNumberOfInstances";

            this.Text = "FormIncident";

            this.Load += new System.EventHandler(this.FormIncidentNumberOfInstances_Load);

            this.gbSettings.ResumeLayout(false);

            this.groupBoxData.ResumeLayout(false);

            this.groupBoxData.PerformLayout();

            this.ResumeLayout(false);



        }



        private System.Windows.Forms.GroupBox groupBoxData;

        private System.Windows.Forms.CheckBox cbDefault;



        /// <summary>
        /// The caller sets these before the form is shown, and they are read only when the Default
        /// checkbox is cleared, to refill the controls.
        /// </summary>
        public int selectedType;

        public int selectedName;

        public int selectedClassification;

        public bool isDefault;





        public FormIncidentNumberOfInstances()

        {

            InitializeComponent();

            // Zero means nothing is chosen yet. Validate rejects values of zero or less unless
            // Default is ticked.
            incidentClassificationValue = 0;

            incidentNameValue = 0;

        }



        public FormIncidentNumberOfInstances(object sender,object senderTheme)

        {

            InitializeComponent();

            _sender = sender;

            _senderTheme = senderTheme;

            incidentClassificationValue = 0;

            incidentNameValue = 0;

        }

       

        private ActivityLibraryUserControls.UCIncidentType ucIncidentType1;

        private ActivityLibraryUserControls.UCBaseIncidentInformation ucBaseIncidentInformation1;

        private object _sender;

        private object _senderTheme;

        private int incidentClassificationValue;

        private int incidentNameValue;





        private void btnOk_Click(object sender, EventArgs e)

        {

            bool result = false;

            try

            {



                // Validate throws instead of returning false, so missing values skip every
                // assignment below. Control then goes to the catch, and result stays false.
                bool valid = Validate();



                // The incident number is resolved from the name and classification values
                // before any of them are stored on the activity.
                DAL dal = new DAL(1);

                // The lookup uses the values Validate just parsed. In default mode these can still
                // be -1 if the controls held no values.
                var incidentNumber = dal.GetIncidentNumber(incidentNameValue, incidentClassificationValue);



                ((IncidentNumberOfInstances)_sender).Default = cbDefault.Checked;

                ((IncidentNumberOfInstances)_sender).Type =  ucIncidentType1.IncidentType;

                ((IncidentNumberOfInstances)_sender).Number = incidentNameValue;

                ((IncidentNumberOfInstances)_sender).Classification = incidentClassificationValue;



                ((IncidentNumberOfInstances)_sender).IncidentNumber = incidentNumber;



                 result = valid;

                 ((IncidentNumberOfInstances)_sender).IsValid = result;



            }

            catch (Exception ex)

            {

                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);

            }

            finally

            {



                // The designer is repainted and the form closed only after a successful save.
                // After an error the user can correct the values and press OK again.
                if (result == true)

                {

                    ((IncidentNumberOfInstancesDesigner)_senderTheme).Invalidate();

                    Close();

                }

            }

        }



        private void FormIncidentNumberOfInstances_Load(object sender, EventArgs e)

        {

            // Setting Checked may already raise CheckedChanged, and SetControlStateByMode is
            // called explicitly as well so the controls are set even when the value does not
            // change.
            cbDefault.Checked = isDefault;

            SetControlStateByMode();

        }



        private void cbDefault_CheckedChanged(object sender, EventArgs e)

        {

            SetControlStateByMode();

        }



        private void ucIncidentType1_IncidentTypeChanged(object sender, EventArgs e)

        {

            ucBaseIncidentInformation1.IncidentType = ucIncidentType1.IncidentType;

        }



        private void SetControlStateByMode()

        {

            if(cbDefault.Checked)

            {

                ucIncidentType1.IsEnabled = false;

                ucBaseIncidentInformation1.IsEnabled = false;

                // In default mode, -1 stands for having no specific name or classification.
                // Validate overwrites it whenever the controls hold a value.
                incidentNameValue = -1;

                incidentClassificationValue = -1;

            }

            else

            {

                ucIncidentType1.IsEnabled = true;

                ucBaseIncidentInformation1.IsEnabled = true;

              

                // Clearing Default restores the caller's previous selection, and the type is
                // pushed into the information control so that it matches the type selector.
                ucIncidentType1.IncidentType = selectedType;

                ucBaseIncidentInformation1.IncidentType = ucIncidentType1.IncidentType;

                ucBaseIncidentInformation1.IncidentNameValue = selectedName;

                ucBaseIncidentInformation1.IncidentClassificationValue = selectedClassification;

            }

        }



        private bool Validate()

        {

            if(ucBaseIncidentInformation1.IncidentNameValue!=null )

            {

                // TryParse writes 0 when the text is not a number, so the check below then reports
                // the field as empty.
                Int32.TryParse(ucBaseIncidentInformation1.IncidentNameValue.ToString(), out incidentNameValue);

            }

            if (ucBaseIncidentInformation1.IncidentClassificationValue != null)

            {

                Int32.TryParse(ucBaseIncidentInformation1.IncidentClassificationValue.ToString(), out incidentClassificationValue);

            }



            if (!cbDefault.Checked)

            {

                if (incidentNameValue <= 0)

                {

                    throw new Exception("Incident name cannot be empty");

                }



                if (incidentClassificationValue <= 0)

                {

                    throw new Exception("classification name cannot be empty");

                }



                return true;

            }

            else return true;

        }



        #region IValidatble Members



        /// <summary>
        /// This interface method calls the form's base Validate, not the private Validate above
        /// that parses and checks the incident values.
        /// </summary>
        bool IValidatble.Validate()

        {

            return base.Validate();

        }



        #endregion

    }

}
