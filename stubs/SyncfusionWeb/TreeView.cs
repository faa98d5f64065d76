// Stand-in for Syncfusion Essential Tools for ASP.NET (Syncfusion.Web.UI.WebControls.Tools): a tree
// rendered as nested lists whose selectable nodes post back and raise NodeSelected.
using System;
using System.Collections.Generic;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Syncfusion.Web.UI.WebControls.Tools
{
    public class TreeViewNode
    {
        private readonly List<TreeViewNode> items = new List<TreeViewNode>();

        public string ID { get; set; }
        public string Text { get; set; }
        public string Value { get; set; }
        public string ToolTip { get; set; }
        public string ImagePath { get; set; }
        public bool Selectable { get; set; } = true;
        public bool Expanded { get; set; }
        public List<TreeViewNode> Items { get { return items; } }
    }

    public class TreeViewNodeSelectEventArgs : EventArgs
    {
        public TreeViewNodeSelectEventArgs(TreeViewNode node) { Node = node; }

        public TreeViewNode Node { get; private set; }
    }

    public class TreeView : WebControl, IPostBackEventHandler
    {
        public delegate void TreeViewNodeSelectEventHandler(object sender, TreeViewNodeSelectEventArgs e);

        public event TreeViewNodeSelectEventHandler NodeSelected;

        private readonly List<TreeViewNode> items = new List<TreeViewNode>();

        public TreeView() : base(HtmlTextWriterTag.Div) { }

        public List<TreeViewNode> Items { get { return items; } }
        public TreeViewNode SelectedNode { get; private set; }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            Render(writer, items, "");
        }

        private void Render(HtmlTextWriter writer, List<TreeViewNode> nodes, string path)
        {
            writer.RenderBeginTag(HtmlTextWriterTag.Ul);
            for (int i = 0; i < nodes.Count; i++)
            {
                TreeViewNode node = nodes[i];
                writer.RenderBeginTag(HtmlTextWriterTag.Li);
                if (node.Selectable)
                {
                    writer.AddAttribute(HtmlTextWriterAttribute.Href, "javascript:" + Page.ClientScript.GetPostBackEventReference(this, path + i));
                }
                writer.AddAttribute(HtmlTextWriterAttribute.Title, node.ToolTip ?? "");
                writer.RenderBeginTag(HtmlTextWriterTag.A);
                writer.WriteEncodedText(node.Text ?? "");
                writer.RenderEndTag();
                if (node.Items.Count > 0)
                {
                    Render(writer, node.Items, path + i + ".");
                }
                writer.RenderEndTag();
            }
            writer.RenderEndTag();
        }

        void IPostBackEventHandler.RaisePostBackEvent(string eventArgument)
        {
            List<TreeViewNode> nodes = items;
            TreeViewNode node = null;
            foreach (string part in eventArgument.Split('.'))
            {
                node = nodes[int.Parse(part)];
                nodes = node.Items;
            }
            SelectedNode = node;
            if (NodeSelected != null) NodeSelected(this, new TreeViewNodeSelectEventArgs(node));
        }
    }
}
