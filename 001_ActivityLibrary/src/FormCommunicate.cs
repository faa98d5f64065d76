using System;
using System.Windows.Forms;
using ActivityLibraryCommonUiInfrastructure.Enums;
using ActivityLibraryUserControls;

namespace ActivityLibrary
{
    /// <summary>
    /// Settings of a Send step: the destination, the message, the timeout and whether the
    /// workflow continues without a reply.
    /// </summary>
    public partial class FormCommunicate : FormBaseWithTimeout
    {
        private Send _sender;
        private SendDesigner _senderTheme;
        private UCCommunicateDestiantion ucCommunicateDestination1;
        private UCBaseCommunicateMessage ucBaseCommunicateMessage1;
        public bool isVoiceRecordVisible;
        public DestinationTypes selectedDestintationType;
        public string selectedRecipeintName;
        public string selectedShiftLevel;
        public MessageTypes selectedMsgType;
        public string selectedMsgBody;
        public string selectedMsgSubject;
        public string selectedMsgTemplate;
        public bool isSendRN;

        public FormCommunicate(Send sender, SendDesigner senderTheme)
        {
            _sender = sender;
            _senderTheme = senderTheme;
            ucCommunicateDestination1 = new UCCommunicateDestiantion { Location = new System.Drawing.Point(4, 19) };
            ucBaseCommunicateMessage1 = new UCBaseCommunicateMessage { Location = new System.Drawing.Point(4, 80) };
            gbSettings.Controls.AddRange(new Control[] { ucCommunicateDestination1, ucBaseCommunicateMessage1 });
            ClientSize = new System.Drawing.Size(370, 430);
            Load += new EventHandler(FormCommunicate_Load);
            btnOk.Click += new EventHandler(btnOk_Click);
        }

        public bool IsMsgSubjectEnabled
        {
            get { return ucBaseCommunicateMessage1.IsMsgSubjectEnabled; }
            set { ucBaseCommunicateMessage1.IsMsgSubjectEnabled = value; }
        }

        /// <summary>Only a user or the operator can be chosen.</summary>
        public void DisableGroupAndDutySelection()
        {
            ucCommunicateDestination1.EnableGroupSelect = false;
        }

        private void FormCommunicate_Load(object sender, EventArgs e)
        {
            ucCommunicateDestination1.DestinationType = selectedDestintationType;
            ucCommunicateDestination1.RecipientName = selectedRecipeintName;
            ucCommunicateDestination1.ShiftLevel = selectedShiftLevel;
            ucBaseCommunicateMessage1.IsVoiceRecordVisible = isVoiceRecordVisible;
            ucBaseCommunicateMessage1.MessageType = selectedMsgType;
            ucBaseCommunicateMessage1.MsgSubject = selectedMsgSubject;
            ucBaseCommunicateMessage1.MsgBody = selectedMsgBody;
            ucBaseCommunicateMessage1.MsgTemplateName = selectedMsgTemplate;
            ucBaseCommunicateMessage1.IsSendRN = isSendRN;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            try
            {
                ucCommunicateDestination1.ValidateData();
                if (ucBaseCommunicateMessage1.MessageType == MessageTypes.TemplateMessage && string.IsNullOrEmpty(ucBaseCommunicateMessage1.MsgTemplateName))
                    throw new Exception("Please select a template");
                _sender.Timeout = ActivityTimeout;
                _sender.TimeInSeconds = ActivityTimeout.TotalSeconds;
                _sender.Continue = IsActivityContinue;
                _sender.DestinationType = ucCommunicateDestination1.DestinationType;
                _sender.To = ucCommunicateDestination1.RecipientName;
                int destinationId = 0;
                if (ucCommunicateDestination1.RecipientId != null)
                    int.TryParse(ucCommunicateDestination1.RecipientId.ToString(), out destinationId);
                _sender.DestinationNumber = destinationId;
                _sender.ShiftLevel = ucCommunicateDestination1.ShiftLevel;
                _sender.MessageType = ucBaseCommunicateMessage1.MessageType;
                _sender.Subject = ucBaseCommunicateMessage1.MsgSubject;
                _sender.Body = ucBaseCommunicateMessage1.MsgBody;
                _sender.TemplateName = ucBaseCommunicateMessage1.MsgTemplateName;
                _sender.SendRN = ucBaseCommunicateMessage1.IsSendRN;
                _sender.IsValid = true;
                _senderTheme.Invalidate();
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }
    }
}
