/*
 * Code activity for VB.NET scripts. Code and Assemblies are read from the first row of
 * CodeActivityDataTable when it has rows, and otherwise fall back to generated defaults. Each
 * getter rewrites its backing field from one of those two sources on every read. CodeType is fixed
 * to "VB.NET".
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Serialization;
using System.Workflow.Runtime;
using System.Workflow.Activities;
using System.Workflow.ComponentModel.Design;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(VBNetCode), "Resources.runSQL.png")]
    [Designer(typeof(VBNetDesigner), typeof(IDesigner))]
    public class VBNetCode : Code
    {
        private string code;
        private string assemblies;

        /// <summary>
        /// ctor
        /// </summary>
        public VBNetCode()
        {
            code = string.Empty;
            assemblies = string.Empty;
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        #region Overides methods

        /// <summary>
        /// Template for a class named className that inherits BaseCodeExecuter; its Execute throws
        /// NotImplementedException until the user replaces the body.
        /// </summary>
        protected override string GenerateDefaultCode()
        {
            StringBuilder bld = new StringBuilder();
            bld.AppendLine("imports ActivityLibrary.Classes");
            bld.AppendLine("imports System.Collections.Generic");
            bld.AppendLine("imports System.Collections.Specialized");
            bld.AppendLine("imports Microsoft.VisualBasic");
            bld.AppendLine();
            bld.AppendLine("Class className");
            bld.AppendLine(" Inherits BaseCodeExecuter");
            bld.AppendLine("	 Public Overrides Function Execute() As Dictionary(of String,Object)");
            bld.AppendLine("		 Dim ex As New System.NotImplementedException()");
            bld.AppendLine("		 Throw ex");
            bld.AppendLine(" End Function");
            bld.AppendLine(" End Class");
            return bld.ToString();
        }

        /// <summary>
        /// Uses the Code base class's default assembly list unchanged.
        /// </summary>
        protected override string GenerateDefaultAssemblies()
        {
            return base.GenerateDefaultAssemblies();
        }

        #endregion

        #region Properties

        [Browsable(false)]
        public string Assemblies
        {
            get
            {
                // Only row 0 is read, from the "ReferencedAssemblies" column; a null or empty
                // table falls back to the default list.
                if (CodeActivityDataTable != null && CodeActivityDataTable.Rows.Count > 0)
                {
                    assemblies = CodeActivityDataTable.Rows[0]["ReferencedAssemblies"].ToString();
                }
                else
                {
                    assemblies = this.GenerateDefaultAssemblies();
                }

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
                // As with Assemblies, only row 0 is used, from the "Code" column; a null or empty
                // table gives the default template.
                if (CodeActivityDataTable != null && CodeActivityDataTable.Rows.Count > 0)
                {
                    code = CodeActivityDataTable.Rows[0]["Code"].ToString();
                }
                else
                {
                    code = this.GenerateDefaultCode();
                }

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
            // Fixed language tag for this activity; there is no setter.
            get { return "VB.NET"; }
        }

        #endregion

        #region Activity overrides

        private void InitializeComponent()
        {
            this.Name = "VBNetCode";
            this.Description = "VB.NET code editor";
        }

        #endregion
    }
      
}
