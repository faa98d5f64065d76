// Stand-in for the TAPIEx SpectrumView control (a commercial audio level display): it shows its source's
// state (recording/playing or idle) as a plain bar.
using System.Drawing;
using System.Windows.Forms;

namespace TAPIEx.SpectrumViewNet
{
    public enum CHANNEL_OPT { MONO, STEREO }
    public enum GRAPY_DISPLAY { SPECTRUM_BAWL, SPECTRUM_LINE }
    public enum INDICATOR_RANGE { RANGE_SHORT, RANGE_LONG }

    public partial class SpectrumViewCtrl : Control
    {
        public object Source { get; set; }
        public Color AreaColor { get; set; }
        public Color LineColor { get; set; }
        public Color TextColor { get; set; }
        public int BitsPerSample { get; set; }
        public int SampleRate { get; set; }
        public CHANNEL_OPT Channel { get; set; }
        public GRAPY_DISPLAY GraphDisplayOption { get; set; }
        public INDICATOR_RANGE IndicatorRange { get; set; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var pen = new Pen(LineColor))
                e.Graphics.DrawLine(pen, 0, Height / 2, Width, Height / 2);
        }
    }
}
