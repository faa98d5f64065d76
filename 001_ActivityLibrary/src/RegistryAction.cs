/*
 * A workflow activity on BaseActivityWithHost that stores a registry path, a key, a user name and
 * a password as strings; its constructor names the instance "Registry" and sets its description to
 * an empty string.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.Windows.Forms;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using ActivityLibraryUserControls.DeviceUserControls;

namespace ActivityLibrary
{
    public class RegistryAction : BaseActivityWithHost
    {
        public RegistryAction()
        {
            InitializeComponent();
        }


        /// <summary>
        /// Browsable(false) hides each of these four strings from the designer's property grid, and
        /// any that are never assigned stay null.
        /// </summary>
        [Browsable(false)]
        public String Password { get; set; }

        [Browsable(false)]
        public String Path { get; set; }

        [Browsable(false)]
        public String RegistryKey { get; set; }

        [Browsable(false)]
        public String UserName { get; set; }
        
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "Registry";
            this.Description = "";
        }
    }
}
