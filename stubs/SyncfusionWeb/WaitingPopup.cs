// Stand-in for Syncfusion Essential Shared for ASP.NET (Syncfusion.Web.UI.WebControls.Shared): a
// "please wait" box shown over the page; its client object (ClientObjectId) has Show() and Hide().
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Syncfusion.Web.UI.WebControls.Shared
{
    public enum PopupAlignType { Center }

    public class WaitingPopup : WebControl
    {
        public WaitingPopup() : base(HtmlTextWriterTag.Div) { }

        public string DisableOnShowElementID { get; set; }
        public string ClientObjectId { get; set; }
        public PopupAlignType Alignment { get; set; }
        public string AutoFormat { get; set; }
        public System.Drawing.Color DisabledBackgroundColor { get; set; }

        private bool shown;

        public void Show() { shown = true; }

        public void Hide() { shown = false; }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            base.AddAttributesToRender(writer);
            writer.AddStyleAttribute("position", "fixed");
            writer.AddStyleAttribute("top", "40%");
            writer.AddStyleAttribute("left", "45%");
            writer.AddStyleAttribute(HtmlTextWriterStyle.Display, shown ? "block" : "none");
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            writer.Write("Please wait...");
            if (!string.IsNullOrEmpty(ClientObjectId))
            {
                writer.Write(string.Format("<script type=\"text/javascript\">var {0} = {{ Show: function () {{ document.getElementById('{1}').style.display = 'block'; }}, Hide: function () {{ document.getElementById('{1}').style.display = 'none'; }} }};</script>", ClientObjectId, ClientID));
            }
        }
    }
}
