using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using ActivityLibrary.Interfaces;
using ActivityLibraryCommonUiInfrastructure.Enums;

namespace ActivityLibrary
{
    /// <summary>
    /// Saves an IVR recording held in a variable to the log or to a file on a host.
    /// </summary>
    [Designer(typeof(SaveAudioRecordingTheme), typeof(IDesigner))]
    [ToolboxBitmap(typeof(SaveAudioRecording), "Resources.saveAudioRecording.png")]
    public class SaveAudioRecording : BaseActivityWithHost
    {
        public SaveAudioRecording()
        {
            InitializeComponent();
            TypeName = this.GetType().Name;
        }

        [Browsable(false)]
        public string VariableName { get; set; }

        [Browsable(false)]
        public bool SaveToLog { get; set; }

        [Browsable(false)]
        public bool SaveToFile { get; set; }

        [Browsable(false)]
        public string Path { get; set; }

        [Browsable(false)]
        public string UserName { get; set; }

        [Browsable(false)]
        public string Password { get; set; }

        [System.Diagnostics.DebuggerNonUserCode]
        private void InitializeComponent()
        {
            this.Name = "SaveAudioRecording";
            this.Description = "Save an audio recording";
        }
    }
}
