/*
 * Defines a host-based activity that stores a service name, a user name and a password. All three
 * are hidden from the property grid. Its designer initialization sets only the activity's Name, to
 * "Service".
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using ActivityLibrary.Designers;
using ActivityLibraryCommonUiInfrastructure;
using ActivityLibraryUserControls;

namespace ActivityLibrary
{
    public class Service : BaseActivityWithHost
    {
        public Service()
        {
            InitializeComponent();
        }

        [Browsable(false)]
        public string Password { get; set; }
        [Browsable(false)]
        public string ServiceName { get; set; }
        [Browsable(false)]
        public string UserName { get; set; }

        /// <summary>
        /// This method is designer generated and its contents may be modified by the designer.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            this.Name = "Service";
        }
    }

}
