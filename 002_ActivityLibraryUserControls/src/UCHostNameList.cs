using System.Data;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// A title and the name of a host, picked from the hosts or typed (a memory variable such as
    /// %Hostname% is allowed).
    /// </summary>
    public partial class UCHostNameList : UserControl
    {
        private Label lblTitle;
        private ComboBox cmbHostName;

        public UCHostNameList()
        {
            lblTitle = new Label { AutoSize = true, Location = new System.Drawing.Point(0, 4), Text = "Host name:" };
            cmbHostName = new ComboBox { Name = "cmbHostName", Location = new System.Drawing.Point(80, 0), Size = new System.Drawing.Size(130, 21) };
            Controls.AddRange(new Control[] { lblTitle, cmbHostName });
            Size = new System.Drawing.Size(213, 24);
        }

        public string Title
        {
            get { return lblTitle.Text; }
            set { lblTitle.Text = value; }
        }

        public string HostName
        {
            get { return cmbHostName.Text; }
            set { cmbHostName.Text = value; }
        }

        protected override void OnLoad(System.EventArgs e)
        {
            base.OnLoad(e);
            using (DAL dataAccessLayer = new DAL())
            {
                DataSet hosts = dataAccessLayer.GetHostList();
                if (hosts == null || hosts.Tables.Count == 0)
                    return;
                string name = cmbHostName.Text;
                foreach (DataRow row in hosts.Tables[0].Rows)
                    cmbHostName.Items.Add(row["Hname"].ToString());
                cmbHostName.Text = name;
            }
        }
    }
}
