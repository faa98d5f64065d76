/*
 * Base activity for user-written code. A code number selects a stored code entry, and its name and
 * description come from the database through DAL. CodeType and GenerateDefaultCode throw
 * NotSupportedException here, so a subclass must override CodeType before CodeActivityDataTable or
 * CodeDescription can be read.
 */
using System;
using System.Text;
using System.Workflow.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel;
using System.Drawing;
using System.Data;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(Code), "Resources.runSQL.png")]
    [Designer(typeof(CodeDesigner), typeof(IDesigner))]
    public class Code : BaseActivityWithTimeout
    {
        private DataTable dtCodeActivityData;
        private string codeDescription;
        private int codeNumber;
        private string codeName;

        #region "Code methods"

        public Code()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            // Goes through TimeInSeconds so both the seconds value and Timeout become one minute.
            TimeInSeconds = 60;
        }

        /// <summary>
        /// Subclasses supply their starter code; this base version throws.
        /// </summary>
        protected virtual string GenerateDefaultCode()
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// Returns one assembly file name per line, each ending in a line break.
        /// </summary>
        protected virtual string GenerateDefaultAssemblies()
        {
            StringBuilder sb = new StringBuilder();

            //add default assemlies
            sb.AppendLine("System.dll");
            sb.AppendLine("System.Data.dll");
            sb.AppendLine("ActivityLibrary.dll");

            return sb.ToString();
        }

        #endregion "Code methods"

        #region "Properties"

        public int CodeNumber
        {
            get 
            { 
                return codeNumber; 
            }
            set 
            { 
                codeNumber = value;
                // Each assignment makes a database call; CodeName stays null until this setter
                // runs.
                codeName = new DAL(1).GetCodeName(value);
            }
        }


        [Browsable(false)]
        public string CodeName
        {
            get { return codeName;  }
        }

        [Browsable(false)]
        public string CodeDescription
        {
            get 
            {
                // The getter rebuilds the value on every read, so anything written through the
                // setter is replaced. It comes from the first row's CodeDescription column, or is
                // empty when no rows come back.
                codeDescription = string.Empty;
                if (CodeActivityDataTable != null && CodeActivityDataTable.Rows.Count > 0)
                {
                    codeDescription = CodeActivityDataTable.Rows[0]["CodeDescription"].ToString();
                }
                return codeDescription; 
            }
            set { codeDescription = value; }
        }

        [Browsable(false)]
        public virtual string CodeType
        {
            // Reading this on the base class throws, and that also makes CodeActivityDataTable
            // throw.
            get { throw new NotSupportedException(); }
        }

        [Browsable(false)]
        public bool IsCompiled { get; set; }


        [Browsable(false)]
        protected DataTable CodeActivityDataTable
        {
            get
            {
                DAL dal = new DAL(1);
                // Runs a new query on every access, using the current CodeName and the subclass's
                // CodeType.
                dtCodeActivityData = dal.GetCodeActivityDataByCodeNameAndType(CodeName, CodeType);
                return dtCodeActivityData;
            }
        }

        #endregion

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Run the code in the edit box";
            this.Name = "Code";
        }
    }
}
