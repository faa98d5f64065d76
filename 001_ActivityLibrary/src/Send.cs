using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Base of the steps that send a message: the channel, the destination, the message and whether the workflow continues without a reply.
    /// </summary>
    [ToolboxBitmap(typeof(Send), "Resources.sendEmail.png")]
    public class Send : BaseActivityWithTimeout
    {
        public Send()
        {
        }

        [Browsable(false)]
        public CommunicationChannelTypes Channel { get; set; }

        [Browsable(false)]
        public DestinationTypes DestinationType { get; set; }

        [Browsable(false)]
        public int DestinationNumber { get; set; }

        [Browsable(false)]
        public string To { get; set; }

        [Browsable(false)]
        public string Subject { get; set; }

        [Browsable(false)]
        public string Body { get; set; }

        [Browsable(false)]
        public MessageTypes MessageType { get; set; }

        [Browsable(false)]
        public bool SendRN { get; set; }

        [Browsable(false)]
        public string ShiftLevel { get; set; }

        [Browsable(false)]
        public string TemplateName { get; set; }

        [Browsable(false)]
        public bool Continue { get; set; }
    }
}
