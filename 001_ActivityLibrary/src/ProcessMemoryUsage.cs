/*
 * Declares the memory-usage counterpart of ProcessCpuUsage, with the same Process base,
 * ProcessDesigner and toolbox image, differing only in its name and description text.
 */
using System.Data.SqlClient;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Workflow.Runtime;
using System.Windows.Forms;
using ActivityLibrary.Themes;
using CommonUiInfrastructure;
using Infragistics.Win;
using CommonUiInfrastructure.Constants;
using ActivityLibraryCommonUiInfrastructure;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(ProcessMemoryUsage), "Resources.executor.png")]
    [Designer(typeof(ProcessDesigner), typeof(IDesigner))]
    public class ProcessMemoryUsage : Process
    {
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ProcessMemoryUsage";
            this.Description = "Get the selected process memory usage";
        }

        public ProcessMemoryUsage()
        {
            InitializeComponent();
            // Read from the runtime type after InitializeComponent, giving ProcessMemoryUsage, the
            // same string as Name.
            TypeName = GetType().Name.ToString();
        }
    }
}
