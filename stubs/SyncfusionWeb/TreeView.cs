// Stand-in for Syncfusion Essential Tools for ASP.NET (Syncfusion.Web.UI.WebControls.Tools): a tree
// rendered as nested lists whose selectable nodes post back and raise NodeSelected. Its nodes and the
// selected one are kept in view state, so a page that fills the tree on its first load finds them on
// postbacks.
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

        internal object Save()
        {
            return new object[] { ID, Text, Value, ToolTip, ImagePath, Selectable, Expanded, items.ConvertAll(n => n.Save()).ToArray() };
        }

        internal static TreeViewNode Load(object state)
        {
            object[] values = (object[])state;
            TreeViewNode node = new TreeViewNode
            {
                ID = (string)values[0], Text = (string)values[1], Value = (string)values[2], ToolTip = (string)values[3],
                ImagePath = (string)values[4], Selectable = (bool)values[5], Expanded = (bool)values[6]
            };
            foreach (object child in (object[])values[7])
            {
                node.items.Add(Load(child));
            }
            return node;
        }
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
        public TreeViewNode SelectedNode { get { return selectedPath == null ? null : Find(selectedPath); } }

        private string selectedPath;

        protected override object SaveViewState()
        {
            return new Pair(base.SaveViewState(), new Pair(items.ConvertAll(n => n.Save()).ToArray(), selectedPath));
        }

        protected override void LoadViewState(object savedState)
        {
            Pair state = (Pair)savedState;
            base.LoadViewState(state.First);
            Pair tree = (Pair)state.Second;
            items.Clear();
            foreach (object node in (object[])tree.First)
            {
                items.Add(TreeViewNode.Load(node));
            }
            selectedPath = (string)tree.Second;
        }

        /// <summary>The node at a path of indexes such as "0.2".</summary>
        private TreeViewNode Find(string path)
        {
            List<TreeViewNode> nodes = items;
            TreeViewNode node = null;
            foreach (string part in path.Split('.'))
            {
                node = nodes[int.Parse(part)];
                nodes = node.Items;
            }
            return node;
        }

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
            selectedPath = eventArgument;
            if (NodeSelected != null) NodeSelected(this, new TreeViewNodeSelectEventArgs(SelectedNode));
        }
    }
}
