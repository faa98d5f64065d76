/*
 * A SQLQuery activity that shares the SQL query designer and turns on EyeShareConnectionString in
 * its constructor.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Diagnostics;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Xml.Serialization;

namespace ActivityLibrary
{
    [Designer(typeof(SQLQueryDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(TSQLQuery), "Resources.sqlOracleQuery.png")]
    public class TSQLQuery : SQLQuery
    {
        #region CTOR

        public TSQLQuery ()
        {
            InitializeComponent();
            this.EyeShareConnectionString = true;
            // TypeName takes the runtime type name, so a subclass records its own name.
            TypeName = this.GetType().Name;
        }

        #endregion

        #region Designer generated code

        [DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Run SQL query on microsoft database";
            this.Name = "TSQLQuery";
        }

        #endregion
    }
}
