using System;
using System.Data;
using System.Windows.Forms;

namespace ActivityLibraryUserControls
{
    /// <summary>
    /// A title and a problem picked from the problems; ProblemId is the problem's number.
    /// </summary>
    public partial class UCProblemList : UserControl
    {
        private Label lblTitle;
        private ComboBox cmbProblem;
        private object problemId;

        public UCProblemList()
        {
            lblTitle = new Label { AutoSize = true, Location = new System.Drawing.Point(0, 4), Text = "Problem:" };
            cmbProblem = new ComboBox { Name = "cmbProblem", DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(100, 0), Size = new System.Drawing.Size(160, 21) };
            cmbProblem.SelectedIndexChanged += (s, e) => problemId = cmbProblem.SelectedValue;
            Controls.AddRange(new Control[] { lblTitle, cmbProblem });
            Size = new System.Drawing.Size(265, 24);
        }

        public string Title
        {
            get { return lblTitle.Text; }
            set { lblTitle.Text = value; }
        }

        public object ProblemId
        {
            get { return problemId; }
            set { problemId = value; cmbProblem.SelectedValue = value ?? -1; }
        }

        public string ProblemName
        {
            get { return cmbProblem.Text; }
            set { cmbProblem.Text = value; }
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            object selected = problemId;
            using (DAL dataAccessLayer = new DAL())
            {
                DataSet problems = dataAccessLayer.GetProblemList();
                if (problems == null || problems.Tables.Count == 0)
                    return;
                cmbProblem.DisplayMember = "Name";
                cmbProblem.ValueMember = "Number";
                cmbProblem.DataSource = problems.Tables[0];
            }
            ProblemId = selected;
        }
    }
}
