/*
 * Declares a value-carrying workflow activity with its own toolbox icon and designer theme;
 * construction sets the display name and description, records the runtime type name and marks the
 * activity valid.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Forms;
using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Convert data to html table
    /// </summary>
    [ToolboxBitmap(typeof(ConvertToHTMLTable), "Resources.changeSeverity.png")]
    [Designer(typeof(ConvertToHTMLTableTheme), typeof(IDesigner))]
    public class ConvertToHTMLTable : BaseActivityWithValue
    {
        /// <summary>
        /// ConvertToHTMLTable intialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Convert a ResultSet to an HTML table.";
			this.Name = "ConvertToHTMLTable";
		}

        /// <summary>
        /// Ctor
        /// </summary>
        public ConvertToHTMLTable()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            // Valid from the start, since the class adds no properties of its own that would need
            // checking.
            IsValid = true;
        }
    }
}
