using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Ends an IVR call session.
    /// </summary>
    [Designer(typeof(TerminateCallTheme), typeof(IDesigner))]
    [ToolboxBitmap(typeof(TerminateCall), "Resources.terminateCall.png")]
    public class TerminateCall : BaseActivityWithTimeout, IMakeCallDependentActivity
    {
        public TerminateCall()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string SelectedCallSessionName { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "TerminateCall";
            this.Description = "Terminate an IVR call session";
        }
    }
}
