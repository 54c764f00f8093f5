// Stand-in for DevComponents AdvTree (DevComponents.AdvTree): a tree with columns and cells on the Windows Forms TreeView.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevComponents.DotNetBar;

namespace DevComponents.AdvTree
{
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ColumnWidth
    {
        internal event EventHandler Changed;
        int absolute = 100;
        public int Absolute { get { return absolute; } set { absolute = value; Changed?.Invoke(this, EventArgs.Empty); } }
    }

    public class ColumnHeader : Component
    {
        public string Name { get; set; } = "";
        public string ColumnName { get; set; } = "";
        public string Text { get; set; } = "";
        public bool Visible { get; set; } = true;
        public bool StretchFillSpace { get; set; }
        public Color BackColor { get; set; }
        public ColumnWidth Width { get; } = new ColumnWidth();
    }

    public class ColumnHeaderCollection : Collection<ColumnHeader>
    {
        internal event EventHandler Changed;
        protected override void InsertItem(int index, ColumnHeader item) { base.InsertItem(index, item); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Changed?.Invoke(this, EventArgs.Empty); }
        protected override void ClearItems() { base.ClearItems(); Changed?.Invoke(this, EventArgs.Empty); }
        public void AddRange(ColumnHeader[] items) { foreach (var c in items) Add(c); }
    }

    public class NodeConnector : Component
    {
        public Color LineColor { get; set; } = SystemColors.ControlText;
    }

    /// <summary>One cell of a node's row; Cells(0) is the node's own text.</summary>
    public class Cell
    {
        internal Node Owner;
        string text = "";
        public string Name { get; set; } = "";
        public string Text
        {
            get { return Owner != null && Owner.Cells.Count > 0 && Owner.Cells[0] == this ? Owner.Text : text; }
            set
            {
                if (Owner != null && Owner.Cells.Count > 0 && Owner.Cells[0] == this) Owner.Text = value;
                else { text = value ?? ""; Owner?.Redraw(); }
            }
        }
        public Control HostedControl { get; set; }
        public bool Checked { get { return Owner != null && Owner.Checked; } set { if (Owner != null) Owner.Checked = value; } }
    }

    public class CellCollection : Collection<Cell>
    {
        readonly Node owner;
        internal CellCollection(Node owner) { this.owner = owner; }
        protected override void InsertItem(int index, Cell item) { item.Owner = owner; base.InsertItem(index, item); owner.Redraw(); }
    }

    /// <summary>The child nodes of a node or the top nodes of a tree (over the TreeView's node collection).</summary>
    public class NodeCollection : IEnumerable<Node>
    {
        readonly TreeNodeCollection inner;
        internal NodeCollection(TreeNodeCollection inner) { this.inner = inner; }
        public int Count { get { return inner.Count; } }
        public Node this[int index] { get { return (Node)inner[index]; } }
        public int Add(Node node) { return inner.Add(node); }
        public void AddRange(Node[] nodes) { inner.AddRange(nodes); }
        public void Remove(Node node) { inner.Remove(node); }
        public void Clear() { inner.Clear(); }
        public IEnumerator<Node> GetEnumerator() { return inner.Cast<Node>().GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>A tree node with cells, style, image and its own double-click event.</summary>
    public class Node : TreeNode
    {
        public Node()
        {
            Cells = new CellCollection(this);
            Cells.Add(new Cell());
            Nodes = new NodeCollection(base.Nodes);
        }

        public new NodeCollection Nodes { get; private set; }
        public new Node Parent { get { return base.Parent as Node; } }

        public CellCollection Cells { get; private set; }
        public ColumnHeaderCollection NodesColumns { get; } = new ColumnHeaderCollection();
        public ElementStyle Style { get; set; }
        public Image Image { get; set; }
        public string TagString { get; set; } = "";
        public bool Enabled { get; set; } = true;
        public bool CheckBoxVisible { get; set; }
        public eCheckBoxStyle CheckBoxStyle { get; set; }
        public bool AlwaysDisplayEditor { get; set; }
        public bool DoubleClickExpandsNode { get; set; } = true;
        public bool HasChildNodes { get { return base.Nodes.Count > 0; } }
        public string Tooltip { get { return ToolTipText; } set { ToolTipText = value; } }

        /// <summary>A ContextMenuStrip (or ContextMenu) shown for this node.</summary>
        public new object ContextMenu
        {
            get { return (object)ContextMenuStrip ?? base.ContextMenu; }
            set
            {
                ContextMenuStrip = value as ContextMenuStrip;
                base.ContextMenu = value as System.Windows.Forms.ContextMenu;
            }
        }

        public bool Expanded
        {
            get { return IsExpanded; }
            set { if (value) Expand(); else Collapse(); }
        }

        public event EventHandler NodeDoubleClick;

        /// <summary>Raises NodeDoubleClick as a double click on the node would.</summary>
        public void InvokeNodeDoubleClick(object sender, EventArgs e) { NodeDoubleClick?.Invoke(sender ?? this, e ?? EventArgs.Empty); }

        internal void Redraw() { TreeView?.Invalidate(); }
    }

    public class AdvTreeCellEventArgs : EventArgs
    {
        public AdvTreeCellEventArgs(eTreeAction action, Cell cell) { Action = action; Cell = cell; }
        public eTreeAction Action { get; private set; }
        public Cell Cell { get; private set; }
    }

    public enum eTreeAction { Code, Mouse, Keyboard, Expand, Collapse }

    public class AdvTreeNodeMouseEventArgs : MouseEventArgs
    {
        public AdvTreeNodeMouseEventArgs(MouseButtons button, int clicks, int x, int y, Node node) : base(button, clicks, x, y, 0) { Node = node; }
        public Node Node { get; private set; }
    }

    public class TreeDragDropEventArgs : EventArgs
    {
        public TreeDragDropEventArgs(Node node, Node oldParentNode, Node newParentNode) { Node = node; OldParentNode = oldParentNode; NewParentNode = newParentNode; }
        public Node Node { get; private set; }
        public Node OldParentNode { get; private set; }
        public Node NewParentNode { get; private set; }
        public bool Cancel { get; set; }
    }

    public delegate void AdvTreeCellEventHandler(object sender, AdvTreeCellEventArgs e);
    public delegate void TreeNodeMouseEventHandler(object sender, AdvTreeNodeMouseEventArgs e);
    public delegate void TreeDragDropEventHandler(object sender, TreeDragDropEventArgs e);

    /// <summary>
    /// A tree whose nodes carry cells shown in columns. Nodes are drawn with their image, text and
    /// further cells at the column positions; nodes can be dragged onto other nodes when
    /// DragDropEnabled is set.
    /// </summary>
    public class AdvTree : TreeView, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { BeginUpdate(); }
        public void EndInit() { EndUpdate(); }

        public AdvTree()
        {
            DrawMode = TreeViewDrawMode.OwnerDrawText;
            Columns.Changed += (s, e) => Invalidate();
            Nodes = new NodeCollection(base.Nodes);
        }

        public new NodeCollection Nodes { get; private set; }

        public ColumnHeaderCollection Columns { get; } = new ColumnHeaderCollection();
        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle NodeStyle { get; set; }
        public List<ElementStyle> Styles { get; } = new List<ElementStyle>();
        public NodeConnector NodesConnector { get; set; }
        public Color GridLineColor { get; set; } = SystemColors.ControlLight;
        public bool ShowImages { get; set; } = true;
        public bool AllowExternalDrop { get; set; }
        public bool AllowRowDrag { get; set; }
        public bool DragDropEnabled { get; set; }

        /// <summary>The checked nodes of the whole tree, in tree order.</summary>
        public ReadOnlyCollection<Node> CheckedNodes
        {
            get { return All(base.Nodes).Where(n => n.Checked).ToList().AsReadOnly(); }
        }

        static IEnumerable<Node> All(TreeNodeCollection nodes)
        {
            foreach (TreeNode t in nodes)
            {
                var n = t as Node;
                if (n != null) yield return n;
                foreach (var c in All(t.Nodes)) yield return c;
            }
        }

        public new event AdvTreeCellEventHandler AfterCheck;
        public event TreeNodeMouseEventHandler NodeDoubleClick;
        public event TreeDragDropEventHandler BeforeNodeDrop;

        protected override void OnAfterCheck(TreeViewEventArgs e)
        {
            base.OnAfterCheck(e);
            var n = e.Node as Node;
            AfterCheck?.Invoke(this, new AdvTreeCellEventArgs(e.Action == TreeViewAction.ByMouse ? eTreeAction.Mouse : e.Action == TreeViewAction.ByKeyboard ? eTreeAction.Keyboard : eTreeAction.Code, n?.Cells[0]));
        }

        /// <summary>Raises the node double-click, on the tree and on the node, as a double click would.</summary>
        public void InvokeNodeDoubleClick(AdvTreeNodeMouseEventArgs e)
        {
            NodeDoubleClick?.Invoke(this, e);
            e.Node?.InvokeNodeDoubleClick(e.Node, e);
        }

        protected override void OnNodeMouseDoubleClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseDoubleClick(e);
            var n = e.Node as Node;
            if (n != null) InvokeNodeDoubleClick(new AdvTreeNodeMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, n));
        }

        protected override void OnItemDrag(ItemDragEventArgs e)
        {
            base.OnItemDrag(e);
            if ((DragDropEnabled || AllowRowDrag) && e.Item is Node) DoDragDrop(new DataObject(typeof(Node).FullName, e.Item), DragDropEffects.Move);
        }

        protected override void OnDragOver(DragEventArgs e)
        {
            base.OnDragOver(e);
            if (e.Data.GetDataPresent(typeof(Node).FullName)) e.Effect = DragDropEffects.Move;
        }

        protected override void OnDragDrop(DragEventArgs e)
        {
            var node = e.Data.GetData(typeof(Node).FullName) as Node;
            if (node == null) { base.OnDragDrop(e); return; }
            var target = GetNodeAt(PointToClient(new Point(e.X, e.Y))) as Node;
            if (target == null || target == node || IsAncestor(node, target)) return;
            var args = new TreeDragDropEventArgs(node, node.Parent as Node, target);
            BeforeNodeDrop?.Invoke(this, args);
            if (args.Cancel) return;
            node.Remove();
            target.Nodes.Add(node);
        }

        static bool IsAncestor(TreeNode a, TreeNode n)
        {
            for (var p = n.Parent; p != null; p = p.Parent) if (p == a) return true;
            return false;
        }

        protected override void OnDrawNode(DrawTreeNodeEventArgs e)
        {
            var n = e.Node as Node;
            if (n == null || e.Bounds.IsEmpty) { e.DrawDefault = true; return; }
            var style = n.Style ?? NodeStyle;
            var font = style?.Font ?? n.NodeFont ?? Font;
            bool sel = (e.State & TreeNodeStates.Selected) != 0;
            Color fore = sel ? SystemColors.HighlightText : !n.Enabled ? SystemColors.GrayText : style != null ? style.TextColor.Resolve(ForeColor) : ForeColor;
            int x = e.Bounds.X;
            var g = e.Graphics;
            if (ShowImages && n.Image != null)
            {
                int h = Math.Min(n.Image.Height, e.Bounds.Height);
                g.DrawImage(n.Image, x, e.Bounds.Y + (e.Bounds.Height - h) / 2, h * n.Image.Width / Math.Max(1, n.Image.Height), h);
                x += h + 2;
            }
            var cols = Columns.Where(c => c.Visible).ToList();
            int firstEnd = cols.Count > 0 ? cols[0].Width.Absolute : int.MaxValue / 2;
            var textSize = TextRenderer.MeasureText(n.Text ?? "", font);
            var textRect = new Rectangle(x, e.Bounds.Y, Math.Max(textSize.Width, Math.Min(textSize.Width, firstEnd - x)), e.Bounds.Height);
            if (sel) g.FillRectangle(SystemBrushes.Highlight, textRect);
            TextRenderer.DrawText(g, n.Text, font, textRect, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.NoPrefix);
            int cx = firstEnd;
            for (int i = 1; i < n.Cells.Count && i < Math.Max(cols.Count, n.Cells.Count); i++)
            {
                int w = i < cols.Count ? cols[i].Width.Absolute : 100;
                var cell = n.Cells[i];
                var r = new Rectangle(cx, e.Bounds.Y, w, e.Bounds.Height);
                if (cell.HostedControl != null)
                {
                    if (cell.HostedControl.Parent != this) Controls.Add(cell.HostedControl);
                    cell.HostedControl.Bounds = Rectangle.Inflate(r, -1, -1);
                }
                else TextRenderer.DrawText(g, cell.Text, font, r, fore, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.NoPrefix | TextFormatFlags.EndEllipsis);
                cx += w;
            }
        }
    }
}
