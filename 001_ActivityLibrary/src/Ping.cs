/*
 * A host-and-timeout activity that runs ping, adding only its name, description and a default
 * timeout.
 */
using System.Windows.Forms;
using ActivityLibrary.Common;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;

namespace ActivityLibrary
{
    [Designer(typeof(PingDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(Ping), "Resources.ping.png")]
    public class Ping : BaseActivityWithHostAndTimeout
    {
        public Ping()
        {
            InitializeComponent();

            TypeName = this.GetType().Name;
            // Defaults to a 60-second timeout, kept in the inherited TimeInSeconds.
            TimeInSeconds = 60;
        }

        private void InitializeComponent()
        {
            this.Name = "Ping";
            Description = "Run a Ping command line";
        }
    }
}
