/*
 * Declares an activity that waits for DTMF digits in a call session and implements
 * IMakeCallDependentActivity. It holds digit-collection settings that the constructor fills with
 * defaults, while SelectedCallSessionName has no default and starts as null.
 */
using System.Data.SqlClient;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Workflow.ComponentModel;
using System.Workflow.ComponentModel.Design;
using System.Drawing;
using System.Workflow.Runtime;
using System.Windows.Forms;
using ActivityLibrary.Themes;
using CommonUiInfrastructure;
using CommonUiInfrastructure.BackEndLogic;
using Infragistics.Win;
using ActivityLibraryCommonUiInfrastructure;
using ActivityLibraryCommonUiInfrastructure.Enums;
using CommonUiInfrastructure.Constants;
using ActivityLibraryCommonUiInfrastructure.Interfaces;
using System.Messaging;
using System.Net.Mail;
using System.Net.Sockets;

namespace ActivityLibrary
{
    [ToolboxBitmap(typeof(WaitForDTMF), "Resources.sendPhone.png")]
    [Designer(typeof(WaitForDTMFTheme), typeof(IDesigner))]
    public class WaitForDTMF : BaseActivityWithTimeout, ActivityLibrary.Interfaces.IMakeCallDependentActivity
    {
        #region Private Methods ...

        /// <summary>
        /// Unlike the sibling activities, this sets only Description and leaves Name untouched.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Wait for DTMF digits received in an IVR Call Session initiated by MakeCall activity";
        }

        #endregion Private Methods ...

        #region Public Methods ...

        public WaitForDTMF()
        {
            this.InitializeComponent();
            // Besides the 60-second timeout, the defaults are the ten digits plus * and #, one
            // digit to collect and StopPlayingAudio true. TerminatingDigits starts as an empty
            // string rather than null.
            TimeInSeconds = 60;
            ValidDigits = "01234567890*#";
            TerminatingDigits = "";
            NumberOfDigits = 1;
            StopPlayingAudio = true;
            TypeName = GetType().Name.ToString();
        }

        #endregion Public Methods ...

        #region Properties ...

        [Browsable(false)]
        public string SelectedCallSessionName { get; set; }
        
        [Browsable(false)]
        public string ValidDigits { get; set; }
        
        /// <summary>
        /// Has no constructor default, so it holds the enum's zero value until assigned.
        /// </summary>
        [Browsable(false)]
        public DTMFTerminationType TerminationType { get; set; }

        [Browsable(false)]
        public int NumberOfDigits { get; set; }

        [Browsable(false)]
        public string TerminatingDigits { get; set; }

        [Browsable(false)]
        public bool StopPlayingAudio { get; set; }

        #endregion Properties ...
    }
}
