// Stand-in for the Infragistics chart and gauge controls (UltraChart, UltraGauge): they keep their series
// and scales and draw them plainly (bars or a pie; a dial with needles).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.UltraChart.Resources.Appearance;
using Infragistics.UltraChart.Shared.Styles;
using Infragistics.UltraGauge.Resources;

namespace Infragistics.UltraChart.Shared.Styles
{
    public enum AxisRangeType { Automatic, Custom }
    public enum ChartType { ColumnChart, BarChart, PieChart, PieChart3D, DoughnutChart, StackColumnChart, Composite, LineChart, AreaChart }
}

namespace Infragistics.UltraChart.Resources.Appearance
{
    public partial class NumericDataPoint
    {
        public NumericDataPoint() { }
        public NumericDataPoint(double value, string label, bool empty) { Value = value; Label = label; Empty = empty; }
        public double Value { get; set; }
        public string Label { get; set; }
        public bool Empty { get; set; }
    }
    public partial class NumericDataPointCollection : List<NumericDataPoint> { }
    public partial class NumericSeries
    {
        public string Label { get; set; }
        public string Key { get; set; }
        public bool Visible { get; set; } = true;
        public NumericDataPointCollection Points { get; } = new NumericDataPointCollection();
    }
    public partial class SeriesCollection : List<NumericSeries>
    {
        internal Action Changed;
        public new void Add(NumericSeries s) { base.Add(s); Changed?.Invoke(); }
        public new void Clear() { base.Clear(); Changed?.Invoke(); }
    }
    public partial class AxisItem { public AxisRangeType RangeType { get; set; } public double RangeMax { get; set; } public double RangeMin { get; set; } public bool Visible { get; set; } = true; }
    public partial class AxisAppearances { public AxisItem X { get; } = new AxisItem(); public AxisItem Y { get; } = new AxisItem(); }
    public partial class CompositeAppearance { public SeriesCollection Series { get; internal set; } }
    public partial class ChartLabels { public bool Visible { get; set; } = true; }
    public partial class PieChartAppearance { public ChartLabels Labels { get; } = new ChartLabels(); }
}

namespace Infragistics.Win.UltraWinChart
{
    /// <summary>Draws its series as grouped columns, or as a pie for a pie chart type.</summary>
    public partial class UltraChart : Control, ISupportInitialize
    {
        static readonly Color[] palette = { Color.SteelBlue, Color.OrangeRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Teal, Color.IndianRed, Color.SlateGray };
        public UltraChart()
        {
            DoubleBuffered = true;
            Series.Changed = Invalidate;
            CompositeChart = new CompositeAppearance { Series = Series };
            BackColor = Color.White;
        }
        public SeriesCollection Series { get; } = new SeriesCollection();
        public CompositeAppearance CompositeChart { get; }
        public AxisAppearances Axis { get; } = new AxisAppearances();
        public PieChartAppearance PieChart3D { get; } = new PieChartAppearance();
        public PieChartAppearance PieChart { get; } = new PieChartAppearance();
        public ChartType ChartType { get; set; }
        public object Data { get; set; }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            var series = Series.Where(s => s.Visible).ToList();
            if (series.Count == 0) return;
            var area = new Rectangle(30, 10, Math.Max(1, Width - 40), Math.Max(1, Height - 30));
            if (ChartType == ChartType.PieChart || ChartType == ChartType.PieChart3D || ChartType == ChartType.DoughnutChart)
            {
                var pts = series[0].Points; double total = pts.Sum(p => Math.Max(0, p.Value)); float start = 0;
                var box = new Rectangle(area.X, area.Y, Math.Min(area.Width, area.Height), Math.Min(area.Width, area.Height));
                for (int i = 0; i < pts.Count && total > 0; i++)
                {
                    float sweep = (float)(360 * Math.Max(0, pts[i].Value) / total);
                    using (var b = new SolidBrush(palette[i % palette.Length])) g.FillPie(b, box, start, sweep);
                    start += sweep;
                }
                return;
            }
            double max = Axis.Y.RangeType == AxisRangeType.Custom && Axis.Y.RangeMax > 0 ? Axis.Y.RangeMax : Math.Max(1, series.SelectMany(s => s.Points).Select(p => p.Value).DefaultIfEmpty(1).Max());
            int groups = series.Count, per = Math.Max(1, series.Max(s => s.Points.Count));
            float gw = area.Width / (float)groups, bw = gw / (per + 1);
            for (int s = 0; s < groups; s++)
                for (int p = 0; p < series[s].Points.Count; p++)
                {
                    float h = (float)(area.Height * Math.Min(1, Math.Max(0, series[s].Points[p].Value) / max));
                    using (var b = new SolidBrush(palette[p % palette.Length])) g.FillRectangle(b, area.X + s * gw + p * bw, area.Bottom - h, bw, h);
                }
            g.DrawLine(Pens.Gray, area.X, area.Bottom, area.Right, area.Bottom);
            g.DrawLine(Pens.Gray, area.X, area.Y, area.X, area.Bottom);
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace Infragistics.UltraGauge.Resources
{
    public partial class Gauge { }
    public partial class GaugeMarker { }
    public partial class RadialGaugeNeedle : GaugeMarker
    {
        double value;
        internal Action Changed;
        public double Value { get { return value; } set { this.value = value; Changed?.Invoke(); } }
        public Color Color { get; set; } = Color.Firebrick;
    }
    public partial class RadialGaugeScaleAxis
    {
        internal Action Changed;
        public double StartValue { get; private set; }
        public double EndValue { get; private set; } = 100;
        public double TickmarkInterval { get; private set; } = 10;
        public void SetStartValue(double v) { StartValue = v; Changed?.Invoke(); }
        public void SetEndValue(double v) { EndValue = v; Changed?.Invoke(); }
        public void SetTickmarkInterval(double v) { TickmarkInterval = v; Changed?.Invoke(); }
    }
    public partial class RadialGaugeScale
    {
        public RadialGaugeScale() { Markers = new GaugeCollection<GaugeMarker>(m => { if (m is RadialGaugeNeedle n) n.Changed = () => Changed?.Invoke(); }); Axis.Changed = () => Changed?.Invoke(); }
        internal Action Changed;
        public RadialGaugeScaleAxis Axis { get; } = new RadialGaugeScaleAxis();
        public GaugeCollection<GaugeMarker> Markers { get; }
        public double StartAngle { get; set; } = 135;
        public double EndAngle { get; set; } = 405;
    }
    public partial class RadialGauge : Gauge
    {
        public RadialGauge() { Scales = new GaugeCollection<RadialGaugeScale>(s => s.Changed = () => Changed?.Invoke()); }
        internal Action Changed;
        public GaugeCollection<RadialGaugeScale> Scales { get; }
    }
    public partial class GaugeCollection<T> : List<T>
    {
        readonly Action<T> added;
        public GaugeCollection(Action<T> added) { this.added = added; }
        public new void Add(T item) { base.Add(item); added?.Invoke(item); }
        public new void AddRange(IEnumerable<T> items) { foreach (var i in items) Add(i); }
    }
}

namespace Infragistics.Win.UltraWinGauge
{
    /// <summary>Draws each radial gauge as a dial from its scale's start to end value with its needles.</summary>
    public partial class UltraGauge : Control, ISupportInitialize
    {
        public UltraGauge() { DoubleBuffered = true; Gauges = new GaugeCollection<Gauge>(g => { if (g is RadialGauge r) r.Changed = Invalidate; }); }
        public GaugeCollection<Gauge> Gauges { get; }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            var box = new Rectangle(4, 4, Math.Max(1, Math.Min(Width, Height) - 8), Math.Max(1, Math.Min(Width, Height) - 8));
            foreach (var scale in Gauges.OfType<RadialGauge>().SelectMany(r => r.Scales))
            {
                g.DrawArc(Pens.Gray, box, (float)scale.StartAngle, (float)(scale.EndAngle - scale.StartAngle));
                var a = scale.Axis; double span = Math.Max(1e-9, a.EndValue - a.StartValue);
                float cx = box.X + box.Width / 2f, cy = box.Y + box.Height / 2f, r = box.Width / 2f;
                Func<double, double> angle = v => (scale.StartAngle + (scale.EndAngle - scale.StartAngle) * Math.Min(1, Math.Max(0, (v - a.StartValue) / span))) * Math.PI / 180;
                if (a.TickmarkInterval > 0)
                    for (double v = a.StartValue; v <= a.EndValue + 1e-9; v += a.TickmarkInterval)
                    {
                        double t = angle(v);
                        g.DrawLine(Pens.Gray, cx + (float)(Math.Cos(t) * r * 0.9), cy + (float)(Math.Sin(t) * r * 0.9), cx + (float)(Math.Cos(t) * r), cy + (float)(Math.Sin(t) * r));
                    }
                foreach (var n in scale.Markers.OfType<RadialGaugeNeedle>())
                {
                    double t = angle(n.Value);
                    using (var p = new Pen(n.Color, 3)) g.DrawLine(p, cx, cy, cx + (float)(Math.Cos(t) * r * 0.8), cy + (float)(Math.Sin(t) * r * 0.8));
                }
            }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
