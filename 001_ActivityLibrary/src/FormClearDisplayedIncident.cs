/*
 * Edits a ClearDisplayedIncident activity. The caller fills the public selected fields, Load
 * copies them into the incident controls, and OK validates the input. OK then writes the type,
 * number, classification and event to the activity and fetches its incident number through DAL.
 * The designer is redrawn and the form closed only when all of that succeeds; otherwise the
 * exception is shown in an error box and the form stays open.
 */
using System;
using System.Windows.Forms;
using ActivityLibrary.Interfaces;


namespace ActivityLibrary
{
    public partial class FormClearDisplayedIncident : FormBase, IValidatble
    {
        /// <summary>
        /// btnOk_Click dereferences both this and _senderTheme, so the form must be built with the
        /// two-argument constructor for OK to work.
        /// </summary>
        private ClearDisplayedIncident _sender = null;
        private  ClearDisplayedIncidentDesigner _senderTheme = null;
        /// <summary>
        /// Written only by Validate and kept between OK clicks, so a null control value leaves the
        /// previous click's number in place.
        /// </summary>
        private int incidentNameValue;
        private int incidentClassificationValue;

        /// <summary>
        /// Load reads these once, so they must be set before the form loads; nothing in this class
        /// writes them back.
        /// </summary>
        public int selectedType = 0;
        public int selectedName = 0;
        public int selectedClassification = 0;
        public string selectedEvent = "";

        public FormClearDisplayedIncident()
        {
            InitializeComponent();
        }
        public FormClearDisplayedIncident(ClearDisplayedIncident sender, ClearDisplayedIncidentDesigner senderTheme)
            : this()
        {
            _sender = sender;
            _senderTheme = senderTheme;
        }

        private void FormClearDisplayedIncident_Load(object sender, EventArgs e)
        {
            ucIncidentType1.IncidentType = selectedType;
            ucIncidentInformationWithEvent1.IncidentType = selectedType;
            ucIncidentInformationWithEvent1.IncidentNameValue = selectedName;
            ucIncidentInformationWithEvent1.IncidentClassificationValue = selectedClassification;
            ucIncidentInformationWithEvent1.IncidentEvent = selectedEvent;
        }
        private void btnOk_Click(object sender, EventArgs e)
        {
            // isDone becomes true only once Validate passes, so the catch resets IsValid only for
            // a later failure such as the DAL lookup; a validation failure leaves IsValid
            // unchanged.
            bool isDone = false;
            try
            {
                // validate data
                isDone = Validate();

                _sender.Type = ucIncidentType1.IncidentType;
                _sender.Number = incidentNameValue;
                _sender.Classification = incidentClassificationValue;
                _sender.TheEvent = ucIncidentInformationWithEvent1.IncidentEvent;

                // try to get the incident number
                DAL dalQ = new DAL(1);
                _sender.IncidentNumber = dalQ.GetIncidentNumber(_sender.Number, _sender.Classification);

                _sender.IsValid = isDone;
              }
            catch (Exception ex)
            {
                if (isDone) _sender.IsValid = false;
                isDone = false;
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                if (isDone)
                {
                    _senderTheme.Invalidate();
                    this.Close();
                }
            }
        }
        private void ucIncidentType1_IncidentTypeChanged(object sender, EventArgs e)
        {
            ucIncidentInformationWithEvent1.IncidentType = ucIncidentType1.IncidentType;
        }

        /// <summary>
        /// Callers using the interface reach the base-class Validate, not the field checks below,
        /// which only btnOk_Click calls.
        /// </summary>
        bool IValidatble.Validate()
        {
            return base.Validate();
        }

        protected bool Validate()
        {
            // TryParse yields 0 for non-numeric text, so "17" gives 17 while "abc" gives 0 and
            // then fails the empty-name check; zero therefore stands for a missing value.
            if (ucIncidentInformationWithEvent1.IncidentNameValue != null) int.TryParse(ucIncidentInformationWithEvent1.IncidentNameValue.ToString(), out incidentNameValue);
            if (ucIncidentInformationWithEvent1.IncidentClassificationValue != null) int.TryParse(ucIncidentInformationWithEvent1.IncidentClassificationValue.ToString(), out incidentClassificationValue);

            if (string.IsNullOrEmpty(ucIncidentInformationWithEvent1.IncidentEvent))
                throw new Exception("Event cannot be empty");
            if (incidentNameValue == 0)
                throw new Exception("Incident name cannot be empty");
            if (incidentClassificationValue == 0)
                throw new Exception("classification name cannot be empty");
            return true;
        }
    }
}
