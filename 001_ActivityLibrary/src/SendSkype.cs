using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Sends a message over Skype.
    /// </summary>
    [Designer(typeof(SendSkypeDesigner), typeof(IDesigner))]
    [ToolboxBitmap(typeof(SendSkype), "Resources.sendSkype.png")]
    public class SendSkype : Send
    {
        public SendSkype()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
            Channel = CommunicationChannelTypes.Voice;
        }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "SendSkype";
            this.Description = "Send a Skype message";
        }
    }
}
