// Stand-in for Infragistics.Win.UltraWinTree (UltraTree, UltraTreeNode) over the WinForms TreeView:
// nodes keyed and shown, selected, edited, checked and dragged.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public enum UltraTreeDisplayStyle { Standard, WindowsVista, Windows7 }
    public enum SelectType { Default, None, Single, SingleAutoDrag, Extended, ExtendedAutoDrag }
    public enum NodeStyle { Default, Standard, CheckBox, CheckBoxTriState, OptionButton, Synchronized, Disabled }
    public enum NodeConnectorStyle { Default, None, Dotted, Dashed, Solid, Inset }
    public enum Scrollbar { Default, Show, ShowIfNeeded, Hide, Both, Horizontal, Vertical, VerticalAsNeeded, None }
    public enum SortType { Default, None, Ascending, Descending }
    public enum ShowExpansionIndicator { Default, Always, Never, CheckOnExpand, CheckOnDisplay }
    public enum ViewStyle { Default, Standard, Grid, OutlookExpress, FreeForm }

    public partial class Override
    {
        Appearance selected, active, node;
        public Appearance SelectedNodeAppearance { get { return selected ?? (selected = new Appearance()); } set { selected = value; } }
        public Appearance ActiveNodeAppearance { get { return active ?? (active = new Appearance()); } set { active = value; } }
        public Appearance NodeAppearance { get { return node ?? (node = new Appearance()); } set { node = value; } }
        public Appearance HotTrackingNodeAppearance { get; set; }
        public SortType Sort { get; set; }
        public NodeStyle NodeStyle { get; set; }
        public SelectType SelectionType { get; set; }
        public DefaultableBoolean LabelEdit { get; set; }
        public DefaultableBoolean HotTracking { get; set; }
        public ShowExpansionIndicator ShowExpansionIndicator { get; set; }
        public int ItemHeight { get; set; }
        public Size NodeSpacingBefore { get; set; }
    }

    public partial class UltraTreeNode : TreeNode
    {
        TreeNodesCollection nodes;
        Override nodeOverride;
        bool enabled = true;
        public UltraTreeNode() { }
        public UltraTreeNode(string key) { Name = key ?? ""; }
        public UltraTreeNode(string key, string text) : this(key) { Text = text; }
        public string Key { get { return Name; } set { Name = value; } }
        public new TreeNodesCollection Nodes { get { return nodes ?? (nodes = new TreeNodesCollection(base.Nodes)); } }
        public new UltraTreeNode Parent { get { return base.Parent as UltraTreeNode; } }
        public UltraTreeNode RootNode { get { var n = this; while (n.Parent != null) n = n.Parent; return n; } }
        public UltraTree Control { get { return TreeView as UltraTree; } }
        public bool HasNodes { get { return base.Nodes.Count > 0; } }
        public int Level { get { return base.Level; } }
        public bool Expanded { get { return IsExpanded; } set { if (value) Expand(); else Collapse(); } }
        public bool Selected
        {
            get { return Control != null ? Control.SelectedNodes.Contains(this) : IsSelected; }
            set { if (Control != null) Control.SelectNode(this, value); }
        }
        public bool Visible { get; set; } = true;
        public bool Enabled { get { return enabled; } set { enabled = value; ForeColor = value ? Color.Empty : SystemColors.GrayText; } }
        public List<object> LeftImages { get; } = new List<object>();
        public List<object> RightImages { get; } = new List<object>();
        public Override Override { get { return nodeOverride ?? (nodeOverride = new Override()); } }
        public Appearance Appearance { get; set; } = new Appearance();
        public CheckState CheckedState { get { return Checked ? CheckState.Checked : CheckState.Unchecked; } set { Checked = value != CheckState.Unchecked; } }
        public void ExpandAll(ExpandAllType type) { ExpandAll(); }
        public new void BeginEdit() { if (TreeView != null) { TreeView.LabelEdit = true; base.BeginEdit(); } }
        public override object Clone()
        {
            var n = new UltraTreeNode(Key, Text) { Tag = Tag, Checked = Checked, ToolTipText = ToolTipText, enabled = enabled };
            n.LeftImages.AddRange(LeftImages);
            foreach (UltraTreeNode c in Nodes) n.Nodes.Add((UltraTreeNode)c.Clone());
            return n;
        }
        public UltraTreeNode NextVisibleNode { get { return base.NextVisibleNode as UltraTreeNode; } }
        public new string FullPath { get { return TreeView != null ? base.FullPath : (Parent == null ? Text : Parent.FullPath + "\\" + Text); } }
    }
    public enum ExpandAllType { Always, OnlyNodesWithChildren }

    /// <summary>The child nodes of a tree or a node.</summary>
    public partial class TreeNodesCollection : IEnumerable<UltraTreeNode>
    {
        readonly TreeNodeCollection inner;
        internal TreeNodesCollection(TreeNodeCollection inner) { this.inner = inner; }
        public int Count { get { return inner.Count; } }
        public UltraTreeNode this[int index] { get { return (UltraTreeNode)inner[index]; } }
        public UltraTreeNode this[string key] { get { return (UltraTreeNode)inner[key]; } }
        public UltraTreeNode Add() { return Add(new UltraTreeNode()); }
        public UltraTreeNode Add(string key) { return Add(new UltraTreeNode(key, key)); }
        public UltraTreeNode Add(string key, string text) { return Add(new UltraTreeNode(key, text)); }
        public UltraTreeNode Add(UltraTreeNode node) { inner.Add(node); return node; }
        public void AddRange(UltraTreeNode[] nodes) { inner.AddRange(nodes); }
        public UltraTreeNode Insert(int index, string key, string text) { var n = new UltraTreeNode(key, text); inner.Insert(index, n); return n; }
        public void Insert(int index, UltraTreeNode node) { inner.Insert(index, node); }
        public void Remove(UltraTreeNode node) { inner.Remove(node); }
        public void RemoveAt(int index) { inner.RemoveAt(index); }
        public void Clear() { inner.Clear(); }
        public bool Exists(string key) { return inner.ContainsKey(key); }
        public bool Contains(UltraTreeNode node) { return inner.Contains(node); }
        public int IndexOf(UltraTreeNode node) { return inner.IndexOf(node); }
        public IEnumerator<UltraTreeNode> GetEnumerator() { return inner.Cast<UltraTreeNode>().ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public partial class SelectedNodesCollection : IEnumerable<UltraTreeNode>
    {
        internal readonly List<UltraTreeNode> List;
        internal SelectedNodesCollection(IEnumerable<UltraTreeNode> nodes) { List = nodes.ToList(); }
        public int Count { get { return List.Count; } }
        public UltraTreeNode this[int index] { get { return List[index]; } }
        public bool Contains(UltraTreeNode node) { return List.Contains(node); }
        public UltraTreeNode[] All { get { return List.ToArray(); } }
        public IEnumerator<UltraTreeNode> GetEnumerator() { return List.ToList().GetEnumerator(); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public partial class SelectEventArgs : EventArgs { public SelectEventArgs(SelectedNodesCollection sel) { NewSelections = sel; } public SelectedNodesCollection NewSelections { get; } }
    public partial class BeforeSelectEventArgs : CancelEventArgs { public BeforeSelectEventArgs(SelectedNodesCollection sel) { NewSelections = sel; } public SelectedNodesCollection NewSelections { get; } }
    public partial class NodeEventArgs : EventArgs { public NodeEventArgs(UltraTreeNode node) { TreeNode = node; } public UltraTreeNode TreeNode { get; } }
    public partial class CancelableNodeEventArgs : CancelEventArgs { public CancelableNodeEventArgs(UltraTreeNode node) { TreeNode = node; } public UltraTreeNode TreeNode { get; } }
    public partial class ValidateLabelEditEventArgs : CancelEventArgs
    {
        public ValidateLabelEditEventArgs(UltraTreeNode node, string text) { Node = node; LabelEditText = text; }
        public UltraTreeNode Node { get; }
        public string LabelEditText { get; set; }
        public bool StayInEditMode { get; set; }
    }

    /// <summary>A keyed tree: selection and label editing go through its own events.</summary>
    public partial class UltraTree : TreeView, ISupportInitialize
    {
        TreeNodesCollection nodes;
        List<UltraTreeNode> selected = new List<UltraTreeNode>();
        public UltraTree() { HideSelection = false; PathSeparator = "\\"; }
        public new TreeNodesCollection Nodes { get { return nodes ?? (nodes = new TreeNodesCollection(base.Nodes)); } }
        public SelectedNodesCollection SelectedNodes { get { return new SelectedNodesCollection(selected.Where(n => n.TreeView == this)); } }
        public Override Override { get; set; } = new Override();
        public Appearance Appearance { get; set; } = new Appearance();
        public UltraTreeDisplayStyle DisplayStyle { get; set; }
        public Size LeftImagesSize { get; set; }
        public new Scrollbar Scrollable { get; set; }
        public NodeConnectorStyle NodeConnectorStyle { get { return ShowLines ? NodeConnectorStyle.Solid : NodeConnectorStyle.None; } set { ShowLines = value != NodeConnectorStyle.None; } }
        public Color NodeConnectorColor { get { return LineColor; } set { LineColor = value; } }
        public Color ImageTransparentColor { get; set; }
        public bool UseOsThemes { get; set; }
        public bool UseAppStyling { get; set; }
        public bool AllowAutoDragScrolling { get; set; }
        public ViewStyle ViewStyle { get; set; }
        public UltraTreeNode ActiveNode { get { return base.SelectedNode as UltraTreeNode; } set { SelectNode(value, true); } }
        public new event EventHandler<SelectEventArgs> AfterSelect;
        public new event EventHandler<BeforeSelectEventArgs> BeforeSelect;
        public new event EventHandler<NodeEventArgs> AfterLabelEdit;
        public event EventHandler<ValidateLabelEditEventArgs> ValidateLabelEdit;
        public new event EventHandler<NodeEventArgs> AfterCheck;
        public new event EventHandler<NodeEventArgs> AfterExpand;
        public new event EventHandler<CancelableNodeEventArgs> BeforeExpand;

        public UltraTreeNode GetNodeByKey(string key) { return base.Nodes.Find(key ?? "", true).OfType<UltraTreeNode>().FirstOrDefault(); }
        public UltraTreeNode GetNodeFromPoint(Point point) { return GetNodeAt(point) as UltraTreeNode; }
        public UltraTreeNode GetNodeFromPoint(int x, int y) { return GetNodeAt(x, y) as UltraTreeNode; }
        public void ExpandAll(ExpandAllType type) { ExpandAll(); }

        internal void SelectNode(UltraTreeNode node, bool select)
        {
            var next = selected.Where(n => n.TreeView == this).ToList();
            if (select) { next = node == null ? new List<UltraTreeNode>() : new List<UltraTreeNode> { node }; }
            else next.Remove(node);
            var b = new BeforeSelectEventArgs(new SelectedNodesCollection(next));
            BeforeSelect?.Invoke(this, b);
            if (b.Cancel) return;
            selected = next;
            var active = next.FirstOrDefault();
            if (base.SelectedNode != active) { suppress = true; base.SelectedNode = active; suppress = false; }
            AfterSelect?.Invoke(this, new SelectEventArgs(new SelectedNodesCollection(next)));
        }
        bool suppress;
        protected override void OnBeforeSelect(TreeViewCancelEventArgs e) { base.OnBeforeSelect(e); if (!suppress && e.Node is UltraTreeNode n && n.Enabled == false) e.Cancel = true; }
        protected override void OnAfterSelect(TreeViewEventArgs e) { base.OnAfterSelect(e); if (!suppress) SelectNode(e.Node as UltraTreeNode, true); }
        protected override void OnAfterLabelEdit(NodeLabelEditEventArgs e)
        {
            base.OnAfterLabelEdit(e);
            var n = e.Node as UltraTreeNode;
            if (e.Label == null || n == null) return;
            var v = new ValidateLabelEditEventArgs(n, e.Label);
            ValidateLabelEdit?.Invoke(this, v);
            if (v.Cancel || v.StayInEditMode) { e.CancelEdit = true; if (v.StayInEditMode) n.BeginEdit(); return; }
            e.CancelEdit = true;
            n.Text = v.LabelEditText;
            AfterLabelEdit?.Invoke(this, new NodeEventArgs(n));
        }
        protected override void OnAfterCheck(TreeViewEventArgs e) { base.OnAfterCheck(e); if (e.Node is UltraTreeNode n) AfterCheck?.Invoke(this, new NodeEventArgs(n)); }
        protected override void OnAfterExpand(TreeViewEventArgs e) { base.OnAfterExpand(e); if (e.Node is UltraTreeNode n) AfterExpand?.Invoke(this, new NodeEventArgs(n)); }
        protected override void OnBeforeExpand(TreeViewCancelEventArgs e) { base.OnBeforeExpand(e); if (e.Node is UltraTreeNode n) { var a = new CancelableNodeEventArgs(n); BeforeExpand?.Invoke(this, a); e.Cancel = a.Cancel; } }
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            if (Override.NodeStyle == NodeStyle.CheckBox) CheckBoxes = true;
            if (Override.Sort == SortType.Ascending) Sort();
            if (Override.LabelEdit == DefaultableBoolean.True) LabelEdit = true;
        }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
