using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Records the caller in an IVR call session until a digit is pressed or the time runs out.
    /// </summary>
    [Designer(typeof(RecordAudioTheme), typeof(IDesigner))]
    [ToolboxBitmap(typeof(RecordAudio), "Resources.recordAudio.png")]
    public class RecordAudio : BaseActivityWithTimeout, IMakeCallDependentActivity
    {
        public RecordAudio()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string SelectedCallSessionName { get; set; }

        [Browsable(false)]
        public string DigitsToStop { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "RecordAudio";
            this.Description = "Record audio in an IVR call session";
        }
    }
}
