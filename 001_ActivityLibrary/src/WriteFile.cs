using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Writes (or appends) a value to a file on a host.
    /// </summary>
    [Designer(typeof(WriteFileTheme), typeof(IDesigner))]
    [ToolboxBitmap(typeof(WriteFile), "Resources.writeFile.png")]
    public class WriteFile : BaseActivityWithHost
    {
        public WriteFile()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string Path { get; set; }

        [Browsable(false)]
        public string NewValue { get; set; }

        [Browsable(false)]
        public bool IsAppend { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string Password { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "WriteFile";
            this.Description = "Write a value to a file";
        }
    }
}
