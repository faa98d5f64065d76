// Stand-in for Infragistics.Win.Misc (UltraButton, UltraLabel, UltraGroupBox) over the WinForms Button,
// Label and GroupBox.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public enum GroupBoxBorderStyle { Default, None, Rectangular, RectangularSolid, RectangularInset, RectangularDouble, Rounded, RoundedSolid, RoundedInset, RoundedFlat, RoundedRaisedBevel, RoundedSide, RoundedSolidWithRaisedInnerEdge, Etched, EtchedSolid, HeaderLinked, HeaderSolid, BoxBrush, Office2003, Office2003Book, Office2003IconAreaDivider, Office2003Ribbon, Office2007Custom, Office2007Ribbon, RaisedInner, SolidOutsetInner, SolidRaisedInner, Style3D, SystemSingle }
    public enum GroupBoxViewStyle { Default, Standard, XP, Office2000, Office2003, Office2007, VisualStudio2005 }
    public enum GroupBoxCaptionAlignment { Default, Near, Center, Far, Left, Right }
    public enum ButtonType { Default }

    public partial class UltraButton : Button, ISupportInitialize
    {
        Appearance appearance;
        public UltraButton() { }
        public Appearance Appearance { get { return appearance ?? (Appearance = new Appearance()); } set { appearance = value; ApplyAppearance(); if (value != null) value.Changed += (s, e) => ApplyAppearance(); } }
        public Appearance HotTrackAppearance { get; set; }
        public Appearance PressedAppearance { get; set; }
        public UIElementButtonStyle ButtonStyle { get; set; }
        public Size ImageSize { get; set; }
        public Color ImageTransparentColor { get; set; }
        public bool ShowFocusRect { get; set; } = true;
        public bool ShowOutline { get; set; } = true;
        public DefaultableBoolean UseHotTracking { get; set; }
        public DefaultableBoolean UseOsThemes { get; set; }
        public bool UseAppStyling { get; set; }
        public bool WrapText { get; set; }
        public bool AutoSizeImage { get; set; }
        void ApplyAppearance()
        {
            if (appearance == null) return;
            var img = appearance.GetImage();
            if (img != null) { Image = img; ImageAlign = ContentAlignment.MiddleLeft; TextAlign = ContentAlignment.MiddleRight; }
            DrawFilters.Apply(this, appearance);
        }
        protected override bool ShowFocusCues { get { return ShowFocusRect && base.ShowFocusCues; } }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class UltraLabel : Label, ISupportInitialize
    {
        Appearance appearance;
        public Appearance Appearance { get { return appearance ?? (Appearance = new Appearance()); } set { appearance = value; Apply(); if (value != null) value.Changed += (s, e) => Apply(); } }
        public UIElementBorderStyle BorderStyleInner { get; set; }
        public UIElementBorderStyle BorderStyleOuter { get; set; }
        public bool UseAppStyling { get; set; }
        public bool WrapText { get; set; } = true;
        public Size ImageSize { get; set; }
        void Apply()
        {
            if (appearance == null) return;
            DrawFilters.Apply(this, appearance);
            TextAlign = DrawFilters.Align(appearance, TextAlign);
            if (appearance.GetImage() != null) Image = appearance.GetImage();
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public partial class UltraGroupBox : GroupBox, ISupportInitialize
    {
        Appearance appearance;
        public Appearance Appearance { get { return appearance ?? (Appearance = new Appearance()); } set { appearance = value; DrawFilters.Apply(this, value); if (value != null) value.Changed += (s, e) => DrawFilters.Apply(this, appearance); } }
        public Appearance HeaderAppearance { get; set; }
        public Appearance ContentAreaAppearance { get; set; }
        public GroupBoxBorderStyle BorderStyle { get; set; }
        public GroupBoxViewStyle ViewStyle { get; set; }
        public GroupBoxCaptionAlignment CaptionAlignment { get; set; }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public bool UseAppStyling { get; set; }
        public bool SupportThemes { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
