using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Converts a result set to plain text.
    /// </summary>
    [Designer(typeof(ConvertToPlainTextTheme), typeof(IDesigner))]
    [ToolboxBitmap(typeof(ConvertToPlainText), "Resources.convertToPlainText.png")]
    public class ConvertToPlainText : BaseActivityWithValue
    {
        public ConvertToPlainText()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "ConvertToPlainText";
            this.Description = "Convert a ResultSet to plain text.";
        }
    }
}
