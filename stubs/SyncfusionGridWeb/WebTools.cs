// Stand-in for the remaining Syncfusion library parts the grid web control (052) uses: the web menu and dialog
// window, HTML helpers, in-memory images in a page, the exception and
// designer-persistence switches, and the grid helpers of the WinForms grid (numbers, cell object factory, images).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

namespace Syncfusion.Web.UI.WebControls.Tools
{
    public enum ContextMenuType { None, ContextMenu }
    public enum MenuPanelLayout { Horizontal, Vertical, Grid }

    public class MenuItem
    {
        public MenuItem(string text) { Text = text; }
        public string Text { get; set; }
    }

    /// <summary>A menu of items, shown on a right click when it is a context menu; a click runs its client script.</summary>
    public class Menu : WebControl
    {
        private readonly List<MenuItem> items = new List<MenuItem>();

        public Menu() : base(HtmlTextWriterTag.Ul) { }
        public List<MenuItem> Items { get { return items; } }
        public ContextMenuType ContextMenu { get; set; }
        public string AutoFormat { get; set; }
        public MenuPanelLayout Layout { get; set; }
        public string ClientSideOnItemSelect { get; set; }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            base.AddAttributesToRender(writer);
            if (ContextMenu == ContextMenuType.ContextMenu) writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none");
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            foreach (MenuItem item in items)
            {
                if (!string.IsNullOrEmpty(ClientSideOnItemSelect)) writer.AddAttribute(HtmlTextWriterAttribute.Onclick, ClientSideOnItemSelect);
                writer.RenderBeginTag(HtmlTextWriterTag.Li);
                writer.WriteEncodedText(item.Text);
                writer.RenderEndTag();
            }
        }
    }
}

namespace Syncfusion.Web.UI.WebControls.Shared
{
    /// <summary>A dialog window in the page that shows Source in a frame, hidden until a script opens it.</summary>
    public class Window : WebControl
    {
        public Window() : base(HtmlTextWriterTag.Div) { }
        public string Source { get; set; }
        public string Title { get; set; }
        public bool PersistDuringAsyncPostBack { get; set; }
        public string AutoFormat { get; set; }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            base.AddAttributesToRender(writer);
            writer.AddAttribute(HtmlTextWriterAttribute.Title, Title ?? "");
            writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none");
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Src, Source ?? "");
            writer.RenderBeginTag(HtmlTextWriterTag.Iframe);
            writer.RenderEndTag();
        }
    }

    /// <summary>The container a drop-down shows its popup in.</summary>
    public class PopupControlContainer : WebControl { }

    public enum DateTimeFormatType { ShortDate, LongDate, ShortTime, LongTime, Custom }

    /// <summary>An image held in memory, shown in a cell as inline data.</summary>
    public class MemoryImageControl : System.Web.UI.WebControls.Image
    {
        public MemoryImageControl(Control parent, System.Drawing.Image image, System.Drawing.Size size, ImageSizeMode sizeMode, Page page)
        {
            using (MemoryStream ms = new MemoryStream())
            {
                image.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
                ImageUrl = "data:image/png;base64," + Convert.ToBase64String(ms.ToArray());
            }
            Common.Cache.ImageHolder.Save(ImageUrl);
            if (!size.IsEmpty && sizeMode != ImageSizeMode.Normal) { Width = size.Width; Height = size.Height; }
            parent.Controls.Add(this);
        }
    }
}

namespace Syncfusion.Web.UI.WebControls.Shared.Common.Cache
{
    /// <summary>The in-memory images the page's controls show.</summary>
    public static class ImageHolder
    {
        private static readonly List<string> saved = new List<string>();
        internal static void Save(string image) { lock (saved) saved.Add(image); }
        public static void ClearSavedImages() { lock (saved) saved.Clear(); }
    }
}

namespace Syncfusion.Web.UI.WebControls.Shared.Common
{
    /// <summary>The name under which the page's script keeps the callback controls.</summary>
    public static class CallbackControlEnabler
    {
        public const string ControlCollectionObjectId = "window.__sfCallbackControls";
    }
}

namespace Syncfusion.Web.UI.HTML
{
    /// <summary>A style element with its style sheet inside.</summary>
    public class HtmlStyleElement : HtmlGenericControl
    {
        public HtmlStyleElement() : base("style") { Attributes["type"] = "text/css"; }
    }

    public static class HtmlGenericControlEx
    {
        public static void SetClassName(HtmlControl control, string cssClass) { control.Attributes["class"] = cssClass; }
    }
}

namespace Syncfusion.Design
{
    /// <summary>Set while a designer writes a control's markup.</summary>
    public static class DesignerPersistance
    {
        public static bool IsPersisting { get; set; }
    }

    /// <summary>A property edited inside a collection editor.</summary>
    public interface IInsideCollectionEditorProperty
    {
        bool InsideCollectionEditor { get; }
    }
}

namespace Syncfusion.Windows.Forms
{
    /// <summary>Whether exceptions are caught and reported to handlers, and the handlers' say.</summary>
    public static class ExceptionManager
    {
        [ThreadStatic] private static int suspended;

        public static event EventHandler<Syncfusion.Grouping.ExceptionRaisedEventArgs> ExceptionCatched;

        public static void SuspendCatchExceptions() { suspended++; }
        public static void ResumeCatchExceptions() { if (suspended > 0) suspended--; }

        /// <summary>Hands an exception to the handlers; true when one of them took it.</summary>
        public static bool RaiseExceptionCatched(object sender, Exception ex)
        {
            if (suspended > 0 || ExceptionCatched == null) return false;
            Syncfusion.Grouping.ExceptionRaisedEventArgs e = new Syncfusion.Grouping.ExceptionRaisedEventArgs(ex);
            ExceptionCatched(sender, e);
            return e.Cancel;
        }
    }

    public static class ImageUtil
    {
        /// <summary>An image from an image or its bytes; null for anything else.</summary>
        public static System.Drawing.Image ConvertToImage(object value)
        {
            if (value is System.Drawing.Image) return (System.Drawing.Image)value;
            byte[] bytes = value as byte[];
            if (bytes == null || bytes.Length == 0) return null;
            try { return System.Drawing.Image.FromStream(new MemoryStream(bytes)); }
            catch (ArgumentException) { return null; }
        }
    }
}

namespace Syncfusion.Windows.Forms.Grid
{
    public static class GridUtil
    {
        public static bool IsNotValidNumber(double value) { return double.IsNaN(value) || double.IsInfinity(value); }
    }

    /// <summary>Makes the cell objects of a grid's cell types.</summary>
    public interface IGridCellObjectFactory { }

    public static class GridFactoryProvider
    {
        public static IGridCellObjectFactory Factory { get; private set; }
        public static void Init(IGridCellObjectFactory factory) { Factory = factory; }
    }
}
