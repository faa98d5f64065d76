/*
 * A WinForms control that pairs a track bar with min and max labels, a bold value label and a
 * scale caption. MaxValue, MinValue and ScaleText are plain auto-properties. They reach the track
 * bar and labels only in the Load handler, so values set after Load are stored but not shown.
 * CurrentValue reads and writes the track bar directly.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;

namespace ActivityLibraryUserControls
{
    public partial class UCParameterBar : UserControl
    {
        public UCParameterBar()
        {
            InitializeComponent();
            // Overrides the default of 0 so an unconfigured bar runs from 0 to 100. MinValue stays
            // 0.
            MaxValue = 100;
        }
        private void trackBarParam_ValueChanged(object sender, EventArgs e)
        {
            // Keeps the value label in step with every track bar change, including ones made
            // through CurrentValue.
            lblValue.Text = trackBarParam.Value.ToString();
        }

        private void UCParameterBar_Load(object sender, EventArgs e)
        {
            lblMaxValue.Text = MaxValue.ToString();
            lblMinValue.Text = MinValue.ToString();
            trackBarParam.MinValue = MinValue;
            trackBarParam.MaxValue = MaxValue;
            lblScale.Text = ScaleText;
        }

        [Browsable(true)]
        public int MaxValue { get; set; }

        [Browsable(true)]
        public int MinValue { get; set; }

        [Browsable(true)]
        public string ScaleText { get; set; }

        /// <summary>
        /// Not stored here, so it is checked against whatever range the track bar has at the time
        /// of the call.
        /// </summary>
        [Browsable(true)]
        public int CurrentValue { get { return trackBarParam.Value; } set { trackBarParam.Value = value; } }

        [Browsable(true)]
        public string HelpText
        {
            set
            {
                // Write-only: the same tooltip is set on each child control present at the call,
                // not on the user control itself.
                foreach (Control control in Controls)
                    toolTipHelpText.SetToolTip(control, value);
            }
        }
    }
}
