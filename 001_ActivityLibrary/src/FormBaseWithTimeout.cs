using System;
using ActivityLibraryUserControls;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings dialog of an activity with a timeout: the general group also holds the timeout
    /// and whether the workflow continues when it expires.
    /// </summary>
    public partial class FormBaseWithTimeout : FormBase
    {
        protected override UserControlGeneral CreateUserControlGeneral()
        {
            return new UserControlGeneralWithTimeout();
        }

        public TimeSpan ActivityTimeout
        {
            get { return ((UserControlGeneralWithTimeout)userControlGeneral1).ActivityTimeout; }
            set { ((UserControlGeneralWithTimeout)userControlGeneral1).ActivityTimeout = value; }
        }

        public bool IsActivityContinue
        {
            get { return ((UserControlGeneralWithTimeout)userControlGeneral1).IsContine; }
            set { ((UserControlGeneralWithTimeout)userControlGeneral1).IsContine = value; }
        }
    }
}
