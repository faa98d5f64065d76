using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Returns the status of a problem.
    /// </summary>
    [Designer(typeof(ProblemStatusDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(ProblemStatus), "Resources.incidentStatus.png")]
    public class ProblemStatus : BaseActivity
    {
        public ProblemStatus()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public int ProblemId { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ProblemStatus";
            this.Description = "Get the status of a problem";
        }
    }
}
