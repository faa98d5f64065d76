/*
 * A workflow activity built on BaseActivityWithHost that carries a device status, a user name and
 * a password as string properties, and names itself "Device" when constructed.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    public class Device : BaseActivityWithHost
    {
        public Device()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Browsable(false) keeps this property and the other two string properties out of the
        /// designer's property grid.
        /// </summary>
        [Browsable(false)]
        public String SelectedDeviceStatus { get; set; }

        [Browsable(false)]
        public String Password { get; set; }

        [Browsable(false)]
        public String UserName { get; set; }
        
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "Device";
        }
    }
}
