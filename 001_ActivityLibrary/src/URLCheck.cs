/*
 * A timed workflow activity that holds a URL, an optional user name, password and proxy, and the
 * text to search for at that URL. The order of steps in the constructor matters.
 * InitializeComponent resets TypeName to null, TimeInSeconds to 0 and Timeout to zero, and the two
 * lines after it restore the type name and set the time limit.
 */
using ActivityLibrary.Classes;
using System;
using System.CodeDom;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Compiler;
using System.Workflow.ComponentModel.Design;
using System.Windows.Forms;

namespace ActivityLibrary
{
    [Designer(typeof(URLCheckDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(URLCheck), "Resources.URLCheck.png")]
    public class URLCheck : BaseActivityWithTimeout
    {
        #region properties
        [Browsable(false)]
        public string Password
        {
            get; set;
        }

        [Browsable(false)]
        public string Proxy
        {
            get; set;
        }

        [Browsable(false)]
        public string TextToSearch
        {
            get; set;
        }

        [Browsable(false)]
        public string Url
        {
            get; set;
        }

        [Browsable(false)]
        public string UserName
        {
            get; set;
        }
        #endregion

        #region constructor
        public URLCheck()
		{
            InitializeComponent();
            TypeName = this.GetType().Name;
            // Must come after InitializeComponent, which sets it to 0. Timeout is left at the zero
            // value that method set.
            TimeInSeconds = 60;
        }
        #endregion

        private void InitializeComponent()
        {
            this.Description = "Search a phrase in the specified URL";
            this.IsValid = false;
            this.Name = "URLCheck";
            this.TimeInSeconds = 0;
            this.Timeout = TimeSpan.Parse("00:00:00");
            this.TypeName = null;
        }
    }
}
