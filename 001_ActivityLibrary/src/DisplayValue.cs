/*
 * A workflow activity that carries one string, ValueToDisplay, to be written to the log. It marks
 * itself valid during construction, after InitializeComponent has set its name and description and
 * TypeName has been taken from the runtime type.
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
    [ToolboxBitmap(typeof(DisplayValue), "Resources.changeSeverity.png")]
    [Designer(typeof(DisplayValueTheme), typeof(IDesigner))]
    public class DisplayValue : BaseActivity
    {
        private void InitializeComponent()
        {
            this.Description = "Display a value to the log.";
            this.Name = "DisplayValue";
        }

        #region Constructors


        public DisplayValue()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            IsValid = true;
        }

        /// <summary>
        /// Browsable(false) hides it from the property grid.
        /// </summary>
        [Browsable(false)]
        public string ValueToDisplay { get; set; }


        #endregion
    }
}
