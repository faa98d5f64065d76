/*
 * Edits an AssignSite activity's site and incident settings through two user controls. On Load,
 * the activity's values are copied into the controls. On OK, the form validates, then copies the
 * values back and closes. Validate reports problems by throwing an exception instead of returning
 * false, and the click handler catches it, marks the activity invalid, shows the message and keeps
 * the form open.
 */
using System;
using System.Windows.Forms;

using ActivityLibrary.Interfaces;

namespace ActivityLibrary.Forms
{
    public partial class FormAssignSite : FormBase, IValidatble
    {
        private AssignSite m_activity;

        public FormAssignSite(AssignSite activity)
        {
            InitializeComponent();

			this.m_activity = activity;
        }

		public string SiteName
		{
			get
			{
				return ucSiteNameList1.SiteName;
			}
			set
			{
				ucSiteNameList1.SiteName = value;
			}
		}	

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
			{
				m_activity.IsValid = ((IValidatble)this).Validate();

				if(m_activity.IsValid)
				{
					m_activity.SiteName = this.SiteName;
					m_activity.SiteId = ucSiteNameList1.SiteId;

					m_activity.IncidentNumber = userControlIncidentSelection1.IncidentNumber;
					m_activity.Type = userControlIncidentSelection1.IncidentType;
					m_activity.Number = userControlIncidentSelection1.IncidentNameNumber;
					m_activity.Classification = userControlIncidentSelection1.IncidentClassification;


					Close();
				}
			}
			catch(Exception ex)
			{
				// Any exception, including the validation messages thrown by Validate, ends here
				// and leaves the activity marked invalid.
				m_activity.IsValid = false;
				MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
			}
        }

        private void FormAssignSite_Load(object sender, EventArgs e)
        {
			this.SiteName = m_activity.SiteName;
			ucSiteNameList1.SiteId = m_activity.SiteId;

			userControlIncidentSelection1.IncidentNumber = m_activity.IncidentNumber;
			userControlIncidentSelection1.IncidentType = m_activity.Type;
			userControlIncidentSelection1.IncidentNameNumber = m_activity.Number;
			userControlIncidentSelection1.IncidentClassification = m_activity.Classification;
		}

        #region IValidatble Members

		bool IValidatble.Validate()
		{
            // Incident details are checked only when an incident number is zero or more; the
            // designer's default of -1 skips these checks.
            if (userControlIncidentSelection1.IncidentNumber >= 0)
            {
                // A negative name number is rejected only for the Device and Process types; other
                // types pass.
                if (userControlIncidentSelection1.IncidentNameNumber < 0)
                {
                    if (userControlIncidentSelection1.IncidentType == (int)IncidentType.Device)
					{
						throw new Exception("Device name is missing.");
                    }
                    else if(userControlIncidentSelection1.IncidentType == (int)IncidentType.Process)
                    {
						throw new Exception("Process name is missing.");
                    }
                }
				if (userControlIncidentSelection1.IncidentClassification < 0)
				{
					throw new Exception("Incident classification is missing.");
				}
			}
			// Whitespace-only names are rejected too, since "  " trims to length zero.
			if (string.IsNullOrEmpty(SiteName) || SiteName.Trim().Length == 0)
			{
				throw new Exception("Assigned site cannot be empty");
			}

			return true;
		}

		#endregion
    }
}
