/*
 * Declares a Process-derived workflow activity with its own toolbox icon that shares the
 * ProcessDesigner; it adds no settings and only sets its display name, description and runtime
 * type name.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Designers;
using ActivityLibrary.Forms;
using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    /// <summary>
    /// ProcessKill class
    /// </summary>
    [ToolboxBitmap(typeof(ProcessKill), "Resources.executor.png")]
    [Designer(typeof(ProcessDesigner), typeof(IDesigner))]
    public class ProcessKill : Process
    {
        /// <summary>
        /// ProccessKill Ctor
        /// </summary>
        public ProcessKill()
        {
            InitializeComponent();

            // Records ProcessKill, or a subclass's name if one is constructed.
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// ProcessKill initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ProcessKill";
            this.Description = "Kill the selected process";
        }
    }
}
