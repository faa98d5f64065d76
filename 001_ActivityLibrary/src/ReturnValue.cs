using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// The value, stored value or condition that selects an IfElse branch.
    /// </summary>
    [Designer(typeof(ReturnValueDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(ReturnValue), "Resources.returnValue.png")]
    public class ReturnValue : BaseActivity
    {
        public ReturnValue()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            Type = ValueType.Text;
            ConditionNumber = -1;
        }

        [Browsable(false)]
        public ValueType Type { get; set; }

        [Browsable(false)]
        public bool UseStoredValue { get; set; }

        [Browsable(false)]
        public bool UseCustomeCondition { get; set; }

        [Browsable(false)]
        public string Value { get; set; }

        [Browsable(false)]
        public int ConditionNumber { get; set; }

        [Browsable(false)]
        public string ConditionType { get; set; }

        [Browsable(false)]
        public string Formula { get; set; }

        [Browsable(false)]
        public bool UseBranchWhenTimeout { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ReturnValue";
            this.Description = "Return a value to the IfElse branch";
        }
    }
}
