// Stand-in for Syncfusion Essential Tools (commercial WinForms controls that can't be had here): the
// ribbon, tool strip, combo box and track bar that 015 and 042 use, on standard WinForms controls.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Syncfusion.Windows.Forms.Tools
{
    public enum ComboFlatStyle { Standard, Flat }
    public enum DockStyleEx { None, Top, Bottom, Left, Right, Fill }
    public enum ToolStripBorderStyle { None, Etched, StaticEdge }

    public partial class ComboBoxAdv : ComboBox, System.ComponentModel.ISupportInitialize
    {
        public new ComboFlatStyle FlatStyle { get; set; }
        public bool IgnoreThemeBackground { get; set; }
        public VisualStyle Style { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public System.Collections.Generic.List<ImageIndexItem> ItemsImageIndexes { get; } = new System.Collections.Generic.List<ImageIndexItem>();

        /// <summary>The image of one item of a combo box (the stand-in draws no item images).</summary>
        public partial class ImageIndexItem
        {
            public ImageIndexItem(ComboBoxAdv owner, string text) { Text = text; }
            public string Text { get; }
        }
    }

    public partial class TrackBarEx : TrackBar
    {
        public TrackBarEx() { }
        public TrackBarEx(int minimum, int maximum) { Minimum = minimum; Maximum = maximum; }
        public int TimerInterval { get; set; }
        public Color TrackBarGradientStart { get; set; }
        public Color TrackBarGradientEnd { get; set; }
    }

    public partial class ToolStripEx : ToolStrip
    {
        public enum ColorScheme { Blue, Silver, Black }
        public new ToolStripBorderStyle BorderStyle { get; set; }
        public Image Image { get; set; }
        public bool ShowCaption { get; set; }
        public bool ShowLauncher { get; set; }
    }

    public partial class OfficeButton : ToolStripButton { }

    /// <summary>One ribbon tab: a panel that holds the tab's tool strips.</summary>
    public partial class ToolStripTabItem : ToolStripButton
    {
        public partial class TabPanel : Panel { public int ScrollPosition { get; set; } }
        public TabPanel Panel { get; } = new TabPanel { Dock = DockStyle.Fill };
        public int Position { get; set; }
    }

    public partial class RibbonHeader
    {
        internal RibbonControlAdv Owner;
        public void AddMainItem(ToolStripTabItem tab)
        {
            Owner.Tabs.Items.Add(tab);
            Owner.Controls.Add(tab.Panel);
            tab.Panel.BringToFront();
        }
    }

    /// <summary>The application menu: its items raise ItemClicked.</summary>
    public partial class OfficeMenu : ToolStripDropDown
    {
        public ToolStrip AuxPanel { get; } = new ToolStrip();
        public OfficeMenu() { AuxPanel.ItemClicked += (s, e) => OnItemClicked(e); }
    }

    public partial class RibbonSystemText { public string QuickAccessDialogDropDownName { get; set; } }

    /// <summary>A ribbon: a row of tabs above the selected tab's panel, and the application menu button.</summary>
    public partial class RibbonControlAdv : Panel, System.ComponentModel.ISupportInitialize
    {
        internal readonly ToolStrip Tabs = new ToolStrip { Dock = System.Windows.Forms.DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden };

        public RibbonControlAdv()
        {
            Header = new RibbonHeader { Owner = this };
            var menuButton = new ToolStripButton("≡");
            menuButton.Click += (s, e) =>
            {
                OfficeMenu.Items.Clear();
                foreach (ToolStripItem item in AuxPanel()) OfficeMenu.Items.Add(new ToolStripMenuItem(item.Text, item.Image, (o, a) => item.PerformClick()));
                OfficeMenu.Show(this, new Point(0, Tabs.Height));
            };
            Tabs.Items.Add(menuButton);
            Controls.Add(Tabs);
        }

        ToolStripItem[] AuxPanel()
        {
            var items = new ToolStripItem[OfficeMenu.AuxPanel.Items.Count];
            OfficeMenu.AuxPanel.Items.CopyTo(items, 0);
            return items;
        }

        public RibbonHeader Header { get; }
        [System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)]
        public OfficeMenu OfficeMenu { get; } = new OfficeMenu();
        public RibbonSystemText SystemText { get; } = new RibbonSystemText();
        public Font CaptionFont { get; set; }
        public new DockStyleEx Dock { get { return (DockStyleEx)base.Dock; } set { base.Dock = (System.Windows.Forms.DockStyle)value; } }
        public Image MenuButtonImage { get; set; }
        public ToolStripEx.ColorScheme OfficeColorScheme { get; set; }
        public bool QuickPanelVisible { get; set; }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
