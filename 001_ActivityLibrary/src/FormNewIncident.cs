/*
 * Edits one incident in a dialog. The caller sets the public selected fields, then shows the form.
 * Load pushes those values into the child controls and fills the severity list. On OK the values
 * are checked, written onto the NewIncident object passed as sender, and the NewIncidentDesigner
 * passed as senderTheme is invalidated before the form closes.
 */
using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    public partial class FormNewIncident : FormBase, Interfaces.IValidatble
    {
        /// <summary>
        /// These selected fields are read once, when the form loads. OK never writes back to them.
        /// </summary>
        public int selectedType;
        public int selectedName;
        public int selectedClassification;
        public string selectedEvent="";
        public int selectedSeverity;
        public int selectedStatus;
        private object _sender;
        private object _senderTheme;
        /// <summary>
        /// Set by Validate from the information control, then copied onto NewIncident by
        /// btnOk_Click.
        /// </summary>
        private int incidentNameValue;
        private int incidentClassificationValue;

        /// <summary>
        /// Load and OK cast _sender to NewIncident. A form built with this constructor therefore
        /// has no target to read from or write to.
        /// </summary>
        public FormNewIncident()
        {
            InitializeComponent();
            incidentNameValue = 0;
            incidentClassificationValue = 0;
        }
        public FormNewIncident(object sender, object senderTheme)
        {
            InitializeComponent();
            _sender = sender;
            _senderTheme = senderTheme;
            incidentNameValue = 0;
            incidentClassificationValue = 0;
        }


        private void FormNewIncident_Load(object sender, EventArgs e)
        {
            ucIncidentType1.IncidentType = selectedType;
            this.ucIncidentInformationWithEventStatus1.IncidentType = selectedType;
            this.ucIncidentInformationWithEventStatus1.IncidentNameValue = selectedName;
            this.ucIncidentInformationWithEventStatus1.IncidentClassificationValue = selectedClassification;
            this.ucIncidentInformationWithEventStatus1.IncidentStatusValue = selectedStatus;
            this.ucIncidentInformationWithEventStatus1.IncidentEvent = selectedEvent;
            // Shows each severity's Name and binds its Number. A selectedSeverity of 0 or less
            // leaves the list's default item selected.
            this.ddlSeverity.DataSource = new DAL(1).GetSeverityList();
            this.ddlSeverity.DisplayMember = "Name";
            this.ddlSeverity.ValueMember = "Number";
            if (selectedSeverity > 0)
            {
                this.ddlSeverity.SelectedValue = selectedSeverity;
            }
            ucSiteNameList1.SiteId = ((NewIncident)_sender).SiteId;
            ucSiteNameList1.SiteName = ((NewIncident)_sender).SiteName;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            int number = 0;
            bool valid = false;
            try
            {
                // Runs before any write, so a failed check leaves NewIncident untouched. The
                // thrown message is shown by the catch block, and the form stays open.
                valid = Validate();

                ((NewIncident)_sender).Type = ucIncidentType1.IncidentType;
                ((NewIncident)_sender).Number = incidentNameValue;
                ((NewIncident)_sender).Classification = incidentClassificationValue;
                ((NewIncident)_sender).TheEvent = ucIncidentInformationWithEventStatus1.IncidentEvent;
                if (ddlSeverity.SelectedValue != null)
                {
                    // An unparsable value leaves number at 0.
                    int.TryParse(ddlSeverity.SelectedValue.ToString(), out number);
                }
                ((NewIncident)_sender).SeverityNumber = number;

                int out_number =0;
                // An unparsable status is stored as 0.
                int.TryParse(ucIncidentInformationWithEventStatus1.IncidentStatusValue.ToString(), out out_number);
                ((NewIncident)_sender).Status = out_number;

              ((NewIncident)_sender).IncidentNumber=new DAL(1).GetIncidentNumber(((NewIncident)_sender).Number, ((NewIncident)_sender).Classification);
              ((NewIncident)_sender).SiteId = ucSiteNameList1.SiteId;
              ((NewIncident)_sender).SiteName = ucSiteNameList1.SiteName;
              ((NewIncident)_sender).IsValid = valid;
            }
            catch (Exception ex)
            {
                valid = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                // Only a fully successful pass redraws the designer and closes the form.
                if (valid)
                {
                    ((NewIncidentDesigner)_senderTheme).Invalidate();
                    this.Close();
                }
            }
        }

        private void ucIncidentType1_IncidentTypeChanged(object sender, EventArgs e)
        {
            this.ucIncidentInformationWithEventStatus1.IncidentType = ucIncidentType1.IncidentType;
        }

        /// <summary>
        /// Checks run in order: event, name, classification, site. The first failure throws, and
        /// its message becomes the error dialog text. TryParse writes 0 on failure, so a name value
        /// of "abc" gives 0 and throws "Incident name cannot be empty", while "7" gives 7. A null
        /// value keeps the field's previous number.
        /// </summary>
        private bool Validate()
        {
            if (ucIncidentInformationWithEventStatus1.IncidentNameValue != null)
            {
                int.TryParse(ucIncidentInformationWithEventStatus1.IncidentNameValue.ToString(), out incidentNameValue);
            }
            if (ucIncidentInformationWithEventStatus1.IncidentClassificationValue != null)
            {
                int.TryParse(ucIncidentInformationWithEventStatus1.IncidentClassificationValue.ToString(), out incidentClassificationValue);
            }
            if (string.IsNullOrEmpty(ucIncidentInformationWithEventStatus1.IncidentEvent))
            { throw new Exception("Event cannot be empty"); }
            if (incidentNameValue == 0)
            { throw new Exception("Incident name cannot be empty"); }
            if (incidentClassificationValue == 0)
            { throw new Exception("classification name cannot be empty"); }
            if (string.IsNullOrEmpty(ucSiteNameList1.SiteName.Trim()))
            { throw new Exception("Site assigned cannot be empty"); }
            return true;
        }

        /// <summary>
        /// Serves the interface through the base form's Validate, not the private checks above.
        /// </summary>
        bool Interfaces.IValidatble.Validate()
        {
            return base.Validate();
        }
    }
}
