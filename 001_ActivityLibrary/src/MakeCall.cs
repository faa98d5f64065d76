/*
 * Declares a Send-based workflow activity for phone calls with its own toolbox icon and designer;
 * the constructor fixes the channel to voice and the destination to a user, and sets a 120-second
 * default.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using ActivityLibraryCommonUiInfrastructure.Enums;
using System.Workflow.ComponentModel.Design;
using ActivityLibrary.Forms;
using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// MakeCall activity designer properties
    /// </summary>
    [ToolboxBitmap(typeof(MakeCall), "Resources.sendPhone.png")]
    [Designer(typeof(MakeCallDesigner), typeof(IDesigner))]
    public class MakeCall : Send
    {
        /// <summary>
        /// MakeCall intialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Description = "Makes a phone call to a user, a group or a duty.";
            this.Name = "MakeCall";
        }

        /// <summary>
        /// Ctor
        /// </summary>
        public MakeCall()
        {
            InitializeComponent();
            Channel = CommunicationChannelTypes.Voice;
            DestinationType = DestinationTypes.User;
            TimeInSeconds = 120;
            // Set to an empty string rather than left as Send set it; these assignments win
            // because the base constructor runs before this body.
            Subject = "";
            TypeName = this.GetType().Name;
        }
    }
}
