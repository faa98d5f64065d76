using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Clears a variable from the workflow or global memory.
    /// </summary>
    [Designer(typeof(MemoryCleanDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(MemoryClean), "Resources.memoryClean.png")]
    public class MemoryClean : BaseActivity
    {
        public MemoryClean()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string VariableName { get; set; }

        [Browsable(false)]
        public MemoryScope VariableScope { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "MemoryClean";
            this.Description = "Clear a variable from the workflow memory";
        }
    }
}
