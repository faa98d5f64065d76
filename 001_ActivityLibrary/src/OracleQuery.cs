/*
 * A SQLQuery variant for Oracle that reuses the SQL query designer and changes only its name,
 * description and one connection flag.
 */
using System.Windows.Forms;
using ActivityLibrary.Common;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Drawing;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(OracleQuery), "Resources.sqlOracleQuery.png")]
    [Designer(typeof(SQLQueryDesigner), typeof(IDesigner))]
    public class OracleQuery : SQLQuery
    {
        public OracleQuery()
        {
            InitializeComponent();
            // Set for each new instance before TypeName is filled in.
            EyeShareConnectionString = true;
            TypeName = this.GetType().Name;
        }

        private void InitializeComponent()
        {
            this.Name = "OracleQuery";
            Description = "Run SQL query on oracle database";
        }
    }
}
