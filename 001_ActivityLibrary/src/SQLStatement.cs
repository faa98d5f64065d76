/*
 * Declares a SQL-derived workflow activity that only sets its name and type name; TSQLStatement
 * builds on it.
 */
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;

using ActivityLibrary.Forms;
using ActivityLibrary.Designers;
using System.ComponentModel.Design;

namespace ActivityLibrary
{
    public class SQLStatement : SQL
    {
        /// <summary>
        /// Ctor
        /// </summary>
        public SQLStatement() 
            : base()
        {
            InitializeComponent();

            // Uses the runtime type, so a TSQLStatement records TSQLStatement here.
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// SQLStatement initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "SQLStatement";
        }
    }
}
