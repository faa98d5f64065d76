/*
 * Declares a SQLStatement-derived workflow activity with its own icon and the
 * SQLStatementDesigner; it only renames the activity and sets its description.
 */
using System.Drawing;
using System.ComponentModel;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Designers;
using ActivityLibrary.Forms;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    /// <summary>
    /// TSQLStatement class
    /// </summary>
    [ToolboxBitmap(typeof(TSQLStatement), "Resources.sqlOracleStatement.png")]
    [Designer(typeof(SQLStatementDesigner), typeof(IDesigner))]
    public class TSQLStatement : SQLStatement
    {
        /// <summary>
        /// TSQLStatement initialization
        /// </summary>
		[System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
			this.Name = "TSQLStatement";
            this.Description = "Run SQL statments like: Inset,Update,Delete on microsoft datatbase";
		}

        /// <summary>
        /// Ctor
        /// </summary>
        public TSQLStatement() 
            : base()
        {
            // The base constructor has already set Name to SQLStatement and TypeName to
            // TSQLStatement; this call then replaces Name with TSQLStatement.
            InitializeComponent();

            TypeName = this.GetType().Name;
        }
    }
}
