/*
 * Declares a find-and-replace activity with a timeout. It stores a source string, the text to
 * find, its replacement and a case-sensitivity flag, all hidden from the property grid.
 */
using System.Data.SqlClient;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Workflow.Runtime;
using ActivityLibrary.Themes;
using CommonUiInfrastructure;
using CommonUiInfrastructure.BackEndLogic;
using Infragistics.Win;
using ActivityLibraryCommonUiInfrastructure;
using CommonUiInfrastructure.Constants;
using ActivityLibraryCommonUiInfrastructure.Interfaces;
using System.Windows.Forms;
using System.Messaging;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(ReplaceString), "Resources.file.png")]
    [Designer(typeof(ReplaceStringTheme), typeof(IDesigner))]
    public class ReplaceString : BaseActivityWithTimeout
    {
        #region Private Methods ...

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ReplaceString";
            TypeName = GetType().Name.ToString();
            this.Description = "Find and replace a string with another string";
        }

        #endregion Private Methods ...

        #region Public Methods ...

        public ReplaceString()
        {
            // InitializeComponent has already set TypeName at this point, unlike the sibling
            // activities, whose constructors set it afterwards. After that the timeout defaults to
            // 60 seconds.
            InitializeComponent();
            TimeInSeconds = 60;
        }

        #region Properties ...

        [Browsable(false)]
        public string SourceString { get; set; }
        
        [Browsable(false)]
        public string FindString { get; set; }
        
        [Browsable(false)]
        public string ReplaceWithString { get; set; }

        /// <summary>
        /// Stays false until assigned, since no constructor line sets it. The three string settings
        /// likewise start as null.
        /// </summary>
        [Browsable(false)]
        public bool IsMatchCase { get; set; }

        #endregion Properties
        #endregion Public Methods ...
    }
}
