// Stand-in for Telerik WinControls (commercial WinForms controls that can't be had here): the elements,
// shapes and theme manager that 015 and 023 call, drawn with standard WinForms.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls
{
    public enum ElementVisibility { Visible, Hidden, Collapsed }

    public enum ThemeStorageType { FileName, Resource }

    /// <summary>A theme file; the stand-in keeps where it is and applies no styling.</summary>
    public partial class ThemeSource
    {
        public ThemeStorageType StorageType { get; set; }
        public string ThemeLocation { get; set; }
    }

    public partial class RadThemeManager : Component
    {
        public List<ThemeSource> LoadedThemes { get; } = new List<ThemeSource>();
    }

    /// <summary>A node of a control's element tree: text, visibility and child elements.</summary>
    public partial class RadElement
    {
        readonly List<RadElement> children = new List<RadElement>();

        public string Name { get; set; }
        public virtual string Text { get; set; }
        public ElementVisibility Visibility { get; set; }

        public IList<RadElement> Children { get { return children; } }

        public RadElement GetChildAt(int index) { return children[index]; }
    }

    public partial class RadItem : RadElement
    {
        public event EventHandler Click;
        public Image Image { get; set; }
        public bool Enabled { get; set; } = true;
        public string Key { get; set; }

        public void PerformClick() { if (Enabled) Click?.Invoke(this, EventArgs.Empty); }
    }

    public partial class RadItemCollection : List<RadItem> { }

    /// <summary>The outline a shaped form, panel or title bar is cut to.</summary>
    public abstract partial class ElementShape : Component
    {
        public abstract System.Drawing.Drawing2D.GraphicsPath CreatePath(Rectangle bounds);
    }

    public partial class RoundRectShape : ElementShape
    {
        public int Radius { get; set; } = 5;

        public override System.Drawing.Drawing2D.GraphicsPath CreatePath(Rectangle r)
        {
            var path = new System.Drawing.Drawing2D.GraphicsPath();
            int d = Math.Max(1, Math.Min(Radius * 2, Math.Min(r.Width, r.Height)));
            path.AddArc(r.X, r.Y, d, d, 180, 90);
            path.AddArc(r.Right - d, r.Y, d, d, 270, 90);
            path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90);
            path.AddArc(r.X, r.Bottom - d, d, d, 90, 90);
            path.CloseFigure();
            return path;
        }
    }
}

namespace Telerik.WinControls.Primitives
{
    public partial class FillPrimitive : RadElement
    {
        public int NumberOfColors { get; set; } = 1;
    }
}

namespace Telerik.WinControls.UI
{
    using Telerik.WinControls.Primitives;

    public partial class OfficeShape : RoundRectShape { }

    /// <summary>Base of the Rad controls: a theme name and the root of the element tree.</summary>
    public partial class RadControl : Control
    {
        public string ThemeName { get; set; }
        public RadElement RootElement { get; } = new RadElement();
        public RadElement GetChildAt(int index) { return RootElement.GetChildAt(index); }
    }

    public partial class RadPanel : Panel
    {
        public string ThemeName { get; set; }
    }

    public partial class RadButton : Button
    {
        public string ThemeName { get; set; }
    }

    public partial class RadMenuItem : RadItem
    {
        public RadItemCollection Items { get; } = new RadItemCollection();
    }

    public partial class RadToolStripItem : RadItem
    {
        public RadItemCollection Items { get; } = new RadItemCollection();
    }

    public partial class RadToolStripElement : RadItem
    {
        public RadItemCollection Items { get; } = new RadItemCollection();
    }

    /// <summary>The title bar's element: the fill, the caption and the minimize/maximize/close buttons.</summary>
    public partial class RadTitleBarElement : RadElement
    {
        public RadTitleBarElement()
        {
            Children.Add(TitleBarFill);
            Children.Add(MinimizeButton);
            Children.Add(MaximizeButton);
            Children.Add(CloseButton);
        }

        public FillPrimitive TitleBarFill { get; } = new FillPrimitive();
        public RadItem MinimizeButton { get; } = new RadItem { Text = "_" };
        public RadItem MaximizeButton { get; } = new RadItem { Text = "□" };
        public RadItem CloseButton { get; } = new RadItem { Text = "×" };
        public string Caption { get; set; }
    }

    /// <summary>A form's title bar: shows the caption, drags, minimizes, maximizes and closes its form.</summary>
    public partial class RadTitleBar : RadControl
    {
        Point dragFrom;

        public RadTitleBar()
        {
            RootElement.Children.Add(TitleBarElement);
            Dock = DockStyle.Top;
            Height = 24;
            BackColor = SystemColors.ActiveCaption;
            ForeColor = SystemColors.ActiveCaptionText;
            TitleBarElement.MinimizeButton.Click += (s, e) => { var f = FindForm(); if (f != null) f.WindowState = FormWindowState.Minimized; };
            TitleBarElement.MaximizeButton.Click += (s, e) => { var f = FindForm(); if (f != null) f.WindowState = f.WindowState == FormWindowState.Maximized ? FormWindowState.Normal : FormWindowState.Maximized; };
            TitleBarElement.CloseButton.Click += (s, e) => FindForm()?.Close();
        }

        public RadTitleBarElement TitleBarElement { get; } = new RadTitleBarElement();
        public bool AllowResize { get; set; }

        IEnumerable<KeyValuePair<RadItem, Rectangle>> Buttons()
        {
            int x = Width;
            foreach (var b in new[] { TitleBarElement.CloseButton, TitleBarElement.MaximizeButton, TitleBarElement.MinimizeButton })
            {
                if (b.Visibility != ElementVisibility.Visible) continue;
                x -= Height;
                yield return new KeyValuePair<RadItem, Rectangle>(b, new Rectangle(x, 0, Height, Height));
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, TitleBarElement.Caption ?? TitleBarElement.Text ?? Text, Font, new Point(4, 4), ForeColor);
            foreach (var b in Buttons())
                TextRenderer.DrawText(e.Graphics, b.Key.Text, Font, b.Value, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            foreach (var b in Buttons())
                if (b.Value.Contains(e.Location)) { b.Key.PerformClick(); return; }
            dragFrom = e.Location;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var f = FindForm();
            if (e.Button == MouseButtons.Left && f != null && f.WindowState == FormWindowState.Normal)
                f.Location = new Point(f.Left + e.X - dragFrom.X, f.Top + e.Y - dragFrom.Y);
        }
    }

    /// <summary>The application menu button: shows its menu items in a drop-down.</summary>
    public partial class RadApplicationMenu : RadControl
    {
        readonly ContextMenuStrip menu = new ContextMenuStrip();

        public RadApplicationMenu() { Size = new Size(32, 32); }

        public RadItemCollection Items { get; } = new RadItemCollection();
        public Image Image { get; set; }
        public ContentAlignment ImageAlignment { get; set; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Image != null) e.Graphics.DrawImage(Image, ClientRectangle);
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            menu.Items.Clear();
            foreach (RadItem item in Items)
            {
                var it = item;
                var mi = new ToolStripMenuItem(it.Text, it.Image, (s, a) => it.PerformClick()) { Enabled = it.Enabled, Visible = it.Visibility == ElementVisibility.Visible };
                menu.Items.Add(mi);
            }
            menu.Show(this, new Point(0, Height));
        }
    }

    /// <summary>A form cut to its shape (the stand-in keeps the plain rectangular frame).</summary>
    public partial class ShapedForm : Form
    {
        public ElementShape Shape { get; set; }
        public Color BorderColor { get; set; }
        public int BorderWidth { get; set; }
        public string ThemeName { get; set; }
    }
}
