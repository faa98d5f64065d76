using System;
using System.Windows.Forms;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a disk space check: a device check with the path of the disk.
    /// </summary>
    public partial class FormDiskSpace : FormDevice
    {
        private Label lblPath;
        private TextBox txtPath;
        public string selectedPath;

        public FormDiskSpace(DiskSpace sender, DiskSpaceDesigner senderTheme) : base(sender, senderTheme)
        {
            lblPath = new Label { AutoSize = true, Location = new System.Drawing.Point(6, 138), Text = "Path:" };
            txtPath = new TextBox { Name = "txtPath", Location = new System.Drawing.Point(84, 135), Size = new System.Drawing.Size(210, 20) };
            gbSettings.Controls.AddRange(new Control[] { lblPath, txtPath });
            Load += (s, e) => txtPath.Text = selectedPath;
        }

        protected override void SaveTo(Device device)
        {
            if (string.IsNullOrEmpty(txtPath.Text))
                throw new Exception("Path cannot be empty");
            base.SaveTo(device);
            ((DiskSpace)device).Path = txtPath.Text;
        }
    }
}
