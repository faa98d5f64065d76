/*
 * A host-and-timeout activity that holds a WMI query with its namespace and login user name and
 * password, defaulting to root\CIMV2 and a 60-second timeout.
 */
using System.Windows.Forms;
using ActivityLibrary.Common;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Drawing;

namespace ActivityLibrary
{
    [Designer(typeof(WMIDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(WMI), "Resources.runSQL.png")]
    public class WMI : BaseActivityWithHostAndTimeout
    {
        public WMI()
        {
            InitializeComponent();

            WmiNamespace = @"root\CIMV2";
            TimeInSeconds = 60;

            TypeName = this.GetType().Name;
        }

        private void InitializeComponent()
        {
            this.Name = "WMI";
            Description = "WMI Explorer";
        }

        /// <summary>
        /// These four settings are hidden from the property grid and start null, except
        /// WmiNamespace, which the constructor fills.
        /// </summary>
        [Browsable(false)]
        public string Password { get; set; }

        [Browsable(false)]
        public string Query { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string WmiNamespace { get; set; }
    }
}
