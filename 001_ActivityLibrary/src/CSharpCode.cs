/*
 * Holds user-written C# source and the assemblies it references for a workflow activity. Both
 * values come from the first row of CodeActivityDataTable when that table has rows, and otherwise
 * from generated defaults. The default source is a BaseCodeExecuter subclass whose Execute method
 * throws until the user replaces it. CodeType reports "C#". The constructor clears both fields and
 * records the runtime type name before InitializeComponent sets the name and description.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Design;

using System.CodeDom;
using System.CodeDom.Compiler;
using System.Windows.Forms;


namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(CSharpCode), "Resources.runSQL.png")]
    [Designer(typeof(CSharpDesigner), typeof(IDesigner))]
    public class CSharpCode : Code
    {

        #region Private fields
        string assemblies;
        string code;
        #endregion

        #region private methods

        /// <summary>
        /// Builds the starter template used when no stored code exists: a class named "className"
        /// that overrides Execute and returns Dictionary&lt;string,object&gt;.
        /// </summary>
        protected override string GenerateDefaultCode()
        {
            StringBuilder defaultSQL = new StringBuilder();
            defaultSQL.AppendLine("using ActivityLibrary.Classes;");
            defaultSQL.AppendLine("using System.Collections.Generic;");
            defaultSQL.AppendLine("using System.Collections.Specialized;");
            defaultSQL.AppendLine();
            defaultSQL.AppendLine("public class className : BaseCodeExecuter");
            defaultSQL.AppendLine("{");
            defaultSQL.AppendLine("\t public override Dictionary<string,object> Execute()");
            defaultSQL.AppendLine("\t {");
            defaultSQL.AppendLine("\t\t throw new System.NotImplementedException();");
            defaultSQL.AppendLine("\t }");
            defaultSQL.AppendLine("}");            

            return defaultSQL.ToString();
        }

        /// <summary>
        /// Returns exactly what the base class produces.
        /// </summary>
        protected override string GenerateDefaultAssemblies()
        {
            return base.GenerateDefaultAssemblies();
        }
        #endregion

        #region properties
        [Browsable(false)]
        public string Assemblies
        {
            get
            {
                // Each read recomputes the value. It uses row 0's ReferencedAssemblies column when
                // the table exists and has at least one row, and otherwise the default list.
                if (CodeActivityDataTable != null && CodeActivityDataTable.Rows.Count > 0)
                    assemblies = CodeActivityDataTable.Rows[0]["ReferencedAssemblies"].ToString();
                else
                    assemblies = GenerateDefaultAssemblies();
                
                return assemblies;
            }
            set
            {
                assemblies = value;
            }
        }

        [Browsable(false)]
        public string Code
        {
            get
            {
                // Each read recomputes the value the same way, from row 0's Code column, falling
                // back to the template from GenerateDefaultCode.
                if (CodeActivityDataTable != null && CodeActivityDataTable.Rows.Count > 0)
                    code = CodeActivityDataTable.Rows[0]["Code"].ToString();
                else
                    code = GenerateDefaultCode();

                return code;
            }
            set
            {
                code = value;
            }
        }

        [Browsable(false)]
        public override string CodeType
        {
            get
            {
                return "C#";
            }
        }

        #endregion              

        #region constructor
        public CSharpCode()
        {
            code = string.Empty;
            assemblies = string.Empty;
            // Taken from the runtime type, so this is "CSharpCode" here and a subclass's own name
            // in a subclass.
            TypeName = this.GetType().Name;
            InitializeComponent();
        }


        #endregion

        private void InitializeComponent()
        {
            this.Name = "CSharpCode";
            this.Description = "C# code editor";
        }
    }
}
