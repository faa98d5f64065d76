/*
 * Declares a Send-based workflow activity with its own designer. It reuses the Send toolbox icon,
 * since the attribute resolves the image resource through the Send type.
 */
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using ActivityLibraryCommonUiInfrastructure.Enums;

using System.Workflow.ComponentModel.Design;

namespace ActivityLibrary
{
    /// <summary>
    /// LastResponse activity designer properties
    /// </summary>
    [System.ComponentModel.Designer(typeof(LastResponseDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(Send), "Resources.sendEmail.png")]
    public class LastResponse : Send
    {
        /// <summary>
        /// LastResponse Ctor
        /// </summary>
        public LastResponse()
        {
            InitializeComponent();

            // Fixed to the email channel with a policy as destination; this replaces whatever the
            // Send base constructor set, because the base constructor runs first.
            Channel = CommunicationChannelTypes.Email;
            DestinationType = DestinationTypes.Policy;
            TypeName = this.GetType().Name;
        }

        /// <summary>
        /// LastResponse class initialization
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
			this.Name = "LastResponse";
			this.Description = "Get the last user who handle the incident";
        }
    }
}
