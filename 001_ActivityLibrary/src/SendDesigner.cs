using System.Workflow.ComponentModel;

namespace ActivityLibrary
{
    /// <summary>
    /// Base of the designers of the Send steps; the dialog shows the voice recording option only
    /// when isVoiceRecordVisible is set.
    /// </summary>
    public class SendDesigner : BaseDesigner
    {
        protected bool isVoiceRecordVisible;
    }
}
