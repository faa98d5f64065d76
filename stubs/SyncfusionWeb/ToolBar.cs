// Stand-in for Syncfusion Essential Tools for ASP.NET (Syncfusion.Web.UI.WebControls.Tools): the
// toolbar the GSM site builds in code. It renders its items as a row of links; a click runs the
// ClientSideOnItemSelect expression with the item as "this" and, unless it returns false, posts back
// so that Click is raised with the item.
using System;
using System.Collections.Generic;
using System.Web.UI;
using System.Web.UI.WebControls;
using static Syncfusion.Web.UI.WebControls.Tools.ToolBarControl;

namespace Syncfusion.Web.UI.WebControls.Tools
{
    [ParseChildren(true), PersistChildren(false)]
    public class ToolBar : WebControl, IPostBackEventHandler
    {
        public delegate void ClickEventHandler(object sender, ToolBarCommandEventArgs e);

        public event ClickEventHandler Click;

        private readonly ToolBarItemCollection items = new ToolBarItemCollection();
        private readonly ToolBarItemLookCollection itemLooks = new ToolBarItemLookCollection();

        public ToolBar() : base(HtmlTextWriterTag.Div) { }

        public bool Locked { get; set; }
        public string ClientSideOnItemSelect { get; set; }
        public string CustomCSS { get; set; }
        public string ClientObjectId { get; set; }
        public bool EnableCallbacks { get; set; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public ToolBarItemLookDefault DefaultItemLook { get; set; }

        [PersistenceMode(PersistenceMode.InnerProperty)]
        public ToolBarItemCollection Items { get { return items; } }

        [PersistenceMode(PersistenceMode.InnerProperty)]
        public ToolBarItemLookCollection ItemLooks { get { return itemLooks; } }

        protected override void OnPreRender(EventArgs e)
        {
            base.OnPreRender(e);
            if (!string.IsNullOrEmpty(CustomCSS) && Page != null && Page.Header != null)
            {
                Page.Header.Controls.Add(new LiteralControl(string.Format("<link rel=\"stylesheet\" type=\"text/css\" href=\"{0}\" />", ResolveUrl(CustomCSS))));
            }
            if (Page != null)
            {
                Page.ClientScript.GetPostBackEventReference(this, "");
            }
        }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            base.AddAttributesToRender(writer);
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "toolbar " + CssClass);
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            for (int i = 0; i < items.Count; i++)
            {
                ToolBarItem item = items[i];
                if (!item.Visible)
                {
                    continue;
                }
                ToolBarItemLook look = itemLooks.Find(item.Look) ?? DefaultItemLook;
                ToolBarItemLookCSSSet css = look == null ? null : (item.Disabled ? look.StateDataActive : look.StateDataDefault);
                writer.AddAttribute(HtmlTextWriterAttribute.Class, css == null ? "toolbarItem" : css.ItemCSSClass);
                writer.AddAttribute(HtmlTextWriterAttribute.Title, item.ToolTip ?? "");
                writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID + "_" + i);
                if (!item.Disabled)
                {
                    string select = string.IsNullOrEmpty(ClientSideOnItemSelect) ? "true" : ClientSideOnItemSelect;
                    writer.AddAttribute(HtmlTextWriterAttribute.Href, "javascript:void(0)");
                    writer.AddAttribute(HtmlTextWriterAttribute.Onclick, string.Format(
                        "var r = (function () {{ return {0}; }}).call({{ Text: '{1}', ID: '{2}' }}); if (r !== false) {{ {3}; }} return false;",
                        select, Escape(item.Text), Escape(item.ID), Page.ClientScript.GetPostBackEventReference(this, i.ToString())));
                }
                writer.RenderBeginTag(HtmlTextWriterTag.A);
                if (!string.IsNullOrEmpty(item.ImagePath) && item.AppearanceMode != AppearanceMode.Text && item.AppearanceMode != AppearanceMode.TextOnly)
                {
                    writer.AddAttribute(HtmlTextWriterAttribute.Src, ResolveUrl(item.ImagePath));
                    writer.AddAttribute(HtmlTextWriterAttribute.Alt, item.Text ?? "");
                    if (css != null) writer.AddAttribute(HtmlTextWriterAttribute.Class, css.ImageCSSClass);
                    writer.RenderBeginTag(HtmlTextWriterTag.Img);
                    writer.RenderEndTag();
                }
                if (item.AppearanceMode != AppearanceMode.Image)
                {
                    if (css != null) writer.AddAttribute(HtmlTextWriterAttribute.Class, css.TextCSSClass);
                    writer.RenderBeginTag(HtmlTextWriterTag.Span);
                    writer.WriteEncodedText(item.Text ?? "");
                    writer.RenderEndTag();
                }
                writer.RenderEndTag();
                writer.Write(" ");
            }
        }

        private static string Escape(string text)
        {
            return (text ?? "").Replace("\\", "\\\\").Replace("'", "\\'");
        }

        void IPostBackEventHandler.RaisePostBackEvent(string eventArgument)
        {
            int index;
            if (int.TryParse(eventArgument, out index) && index >= 0 && index < items.Count && Click != null)
            {
                Click(this, new ToolBarCommandEventArgs(items[index]));
            }
        }
    }

    public class ToolBarItem
    {
        public ToolBarItem() { Visible = true; }

        public string ID { get; set; }
        public string Text { get; set; }
        public string ToolTip { get; set; }
        public string ImagePath { get; set; }
        public string Look { get; set; }
        public string LookDisabled { get; set; }
        public bool TextWrap { get; set; }
        public TextPosition TextPosition { get; set; }
        public AppearanceMode AppearanceMode { get; set; }
        public bool Disabled { get; set; }
        public bool Visible { get; set; }
    }

    public class ToolBarItemLook
    {
        public string ID { get; set; }
        // Markup sets their classes as sub-properties (CSSClassSet-ItemCSSClass), so each state exists.
        public ToolBarItemLookCSSSet StateDataActive { get; set; } = new ToolBarItemLookCSSSet();
        public ToolBarItemLookCSSSet StateDataPushed { get; set; } = new ToolBarItemLookCSSSet();
        public ToolBarItemLookCSSSet StateDataDefault { get; set; } = new ToolBarItemLookCSSSet();
        public ToolBarItemLookCSSSet StateDataHover { get; set; } = new ToolBarItemLookCSSSet();
    }

    public class ToolBarItemLookDefault : ToolBarItemLook { }
}

namespace Syncfusion.Web.UI.WebControls.Tools
{
    public static class ToolBarControl
    {
        public enum AppearanceMode { Default, Text, Image, TextImage, ImageAndText, Text_ImageLeft, TextOnly }

        public enum TextPosition { Right, Left, Bottom }

        public class ToolBarItemLookCSSSet
        {
            public string ImageContainerCSSClass { get; set; }
            public string ImageCSSClass { get; set; }
            public string ItemCSSClass { get; set; }
            public string TextCellCSSClass { get; set; }
            public string TextCSSClass { get; set; }
            public ToolBarItemLookCSSSet CSSClassSet { get { return this; } }
        }

        public class DefaultToolBarItemLookCSSSetActive : ToolBarItemLookCSSSet { }
        public class DefaultToolBarItemLookCSSSetPushed : ToolBarItemLookCSSSet { }
        public class DefaultToolBarItemLookCSSSetDefault : ToolBarItemLookCSSSet { }
        public class DefaultToolBarItemLookCSSSetHover : ToolBarItemLookCSSSet { }

        public class ToolBarItemCollection : List<ToolBarItem>
        {
            public ToolBarItem Find(string text)
            {
                return base.Find(item => item.Text == text);
            }
        }

        public class ToolBarItemLookCollection : List<ToolBarItemLook>
        {
            public ToolBarItemLook Find(string id)
            {
                return base.Find(look => look.ID == id);
            }
        }

        public class ToolBarCommandEventArgs : EventArgs
        {
            public ToolBarCommandEventArgs(ToolBarItem item) { Item = item; }

            public ToolBarItem Item { get; private set; }
        }
    }
}
