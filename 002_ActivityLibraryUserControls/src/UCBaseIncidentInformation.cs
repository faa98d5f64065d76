using System;
using System.Data;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// Picks an incident by its object (a device or a process, by IncidentType) and its
    /// classification; the values are the object and classification numbers.
    /// </summary>
    public partial class UCBaseIncidentInformation : UserControl
    {
        private Label lblName;
        private Label lblClassification;
        private ComboBox cmbName;
        private ComboBox cmbClassification;
        private int incidentType = -1;

        public UCBaseIncidentInformation()
        {
            lblName = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 6), Text = "Name:" };
            lblClassification = new Label { AutoSize = true, Location = new System.Drawing.Point(3, 34), Text = "Classification:" };
            cmbName = new ComboBox { Name = "cmbName", DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(90, 3), Size = new System.Drawing.Size(170, 21) };
            cmbClassification = new ComboBox { Name = "cmbClassification", DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(90, 31), Size = new System.Drawing.Size(170, 21) };
            cmbName.SelectedIndexChanged += cmbName_SelectedIndexChanged;
            Controls.AddRange(new Control[] { lblName, cmbName, lblClassification, cmbClassification });
            Size = new System.Drawing.Size(267, 58);
        }

        /// <summary>0 lists devices, 1 processes.</summary>
        public int IncidentType
        {
            get { return incidentType; }
            set
            {
                if (incidentType == value)
                    return;
                incidentType = value;
                using (DAL dataAccessLayer = new DAL())
                {
                    Bind(cmbName, dataAccessLayer.GetIncidentTypedList(value));
                }
            }
        }

        public bool IsEnabled
        {
            get { return Enabled; }
            set { Enabled = value; }
        }

        public object IncidentNameValue
        {
            get { return cmbName.SelectedValue; }
            set { Select(cmbName, value); }
        }

        public object IncidentClassificationValue
        {
            get { return cmbClassification.SelectedValue; }
            set { Select(cmbClassification, value); }
        }

        private void cmbName_SelectedIndexChanged(object sender, EventArgs e)
        {
            using (DAL dataAccessLayer = new DAL())
            {
                Bind(cmbClassification, dataAccessLayer.GetClassificationListForObject(cmbName.Text));
            }
        }

        private static void Bind(ComboBox combo, DataSet data)
        {
            combo.DataSource = null;
            if (data == null || data.Tables.Count == 0)
                return;
            combo.DisplayMember = "Name";
            combo.ValueMember = "Number";
            combo.DataSource = data.Tables[0];
        }

        private static void Select(ComboBox combo, object value)
        {
            DataTable table = combo.DataSource as DataTable;
            combo.SelectedIndex = -1;
            if (table == null || value == null)
                return;
            for (int i = 0; i < table.Rows.Count; i++)
                if (Convert.ToString(table.Rows[i]["Number"]) == Convert.ToString(value))
                    combo.SelectedIndex = i;
        }
    }
}
