using System.Data;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// An incident, its event text and the status to give it; IncidentStatusValue is the status
    /// number.
    /// </summary>
    public partial class UCIncidentInformationWithEventStatus : UCIncidentInformationWithEvent
    {
        private Label lblStatus;
        private ComboBox cmbStatus;
        private object statusValue;

        public UCIncidentInformationWithEventStatus()
        {
            lblStatus = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 90), Text = "Status:" };
            cmbStatus = new ComboBox { Name = "cmbStatus", DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(90, 87), Size = new System.Drawing.Size(170, 21) };
            cmbStatus.SelectedIndexChanged += (s, e) => statusValue = cmbStatus.SelectedValue;
            Controls.AddRange(new Control[] { lblStatus, cmbStatus });
            Size = new System.Drawing.Size(267, 114);
        }

        public object IncidentStatusValue
        {
            get { return statusValue; }
            set { statusValue = value; cmbStatus.SelectedValue = value ?? -1; }
        }

        protected override void OnLoad(System.EventArgs e)
        {
            base.OnLoad(e);
            object selected = statusValue;
            using (DAL dataAccessLayer = new DAL())
            {
                DataSet statuses = dataAccessLayer.GetStatusList();
                if (statuses == null || statuses.Tables.Count == 0)
                    return;
                cmbStatus.DisplayMember = "Name";
                cmbStatus.ValueMember = "Number";
                cmbStatus.DataSource = statuses.Tables[0];
            }
            IncidentStatusValue = selected;
        }
    }
}
