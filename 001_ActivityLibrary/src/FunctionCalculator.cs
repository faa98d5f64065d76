using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Calculates a formula over workflow values.
    /// </summary>
    [Designer(typeof(FunctionCalculatorDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(FunctionCalculator), "Resources.functionCalculator.png")]
    public class FunctionCalculator : BaseActivity
    {
        public FunctionCalculator()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string Formula { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "FunctionCalculator";
            this.Description = "Calculate a formula";
        }
    }
}
