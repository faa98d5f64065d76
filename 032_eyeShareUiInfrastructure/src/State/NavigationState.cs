/*
 * Keeps the history of shown user controls in order. The current control is the last entry, or
 * null when the history is empty.
 */
using System.Collections.Generic;
using System.Linq;
using System.Web;
using eyeShareUiInfrastructure.Structs;

namespace eyeShareUiInfrastructure.State
{
    public class NavigationState
    {
        List<UserControlData> controlsHistory = new List<UserControlData>();
        public List<UserControlData> ControlsHistory
        {
            get { return controlsHistory; }
            set { controlsHistory = value; }
        }

        public UserControlData CurrentControl
        {
            get { return controlsHistory.LastOrDefault(); }
        }
    }
}
