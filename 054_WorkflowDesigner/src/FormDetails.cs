using System.Drawing;
using System.Windows.Forms;

namespace WorkflowDesigner
{
    /// <summary>
    /// The workflow's details as a tooltip-like window: who created and last modified it, and when
    /// (dates in UTC "yyyy-MM-dd HH:mm:ss", shown in local time). It closes when it loses focus.
    /// </summary>
    public class FormDetails : Form
    {
        private readonly Label label = new Label { Dock = DockStyle.Fill, Padding = new Padding(6) };

        public FormDetails()
        {
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            StartPosition = FormStartPosition.CenterParent;
            ShowInTaskbar = false;
            Text = "Workflow details";
            Size = new Size(320, 160);
            Controls.Add(label);
            Deactivate += (s, e) => Close();
        }

        public string Details { get; set; }
        public string CreationDate { get; set; }
        public string ModifiedDate { get; set; }
        public string CreatedUserName { get; set; }
        public string ModifiedUserName { get; set; }

        /// <summary>Background as "R,G,B".</summary>
        public string Color { get; set; }

        protected override void OnLoad(System.EventArgs e)
        {
            base.OnLoad(e);
            label.Text = string.Format("{0}\nCreated: {1} by {2}\nModified: {3} by {4}", Details,
                ActivityLibrary.GlobalDataSingleton.ConvertUtcToLocal(CreationDate), CreatedUserName,
                ActivityLibrary.GlobalDataSingleton.ConvertUtcToLocal(ModifiedDate), ModifiedUserName);
            if (!string.IsNullOrEmpty(Color))
                BackColor = (System.Drawing.Color)new ColorConverter().ConvertFromInvariantString(Color);
        }
    }
}
