/*
 * A workflow activity holding the four strings needed to overwrite one cell of a result set: the
 * variable name, column number, row number and new value. The row and column numbers are stored as
 * strings. Unlike DisplayValue, it starts with IsValid set to false.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Classes;
using Microsoft.Win32;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(SetCellValue), "Resources.changeSeverity.png")]
    [Designer(typeof(SetCellValueTheme), typeof(IDesigner))]
    public class SetCellValue : BaseActivity
    {
        private void InitializeComponent()
        {
            this.Description = "Set a new value to a result set.";
            this.Name = "SetCellValue";
        }

        #region Constructors


        public SetCellValue()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            // Starts invalid; IsValid is false until set otherwise.
            IsValid = false;
        }

        [Browsable(false)]
        public string VariableName { get; set; }

        [Browsable(false)]
        public string ColNumber { get; set; }

        [Browsable(false)]
        public string RowNumber { get; set; }

        [Browsable(false)]
        public string NewValue { get; set; }

        #endregion
    }
}
