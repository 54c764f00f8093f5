// Stand-in for the WinControls ContainerListView/TreeListView control library (WinControls.ListView): a tree of nodes with sub-items in columns, on the Windows Forms ListView.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using WinControls.ListView.Collections;
using WinControls.ListView.Enums;
using WinControls.ListView.EventArgClasses;

namespace WinControls.ListView.Enums
{
    public enum BorderStyleType { None, Fixed3D }
}

namespace WinControls.ListView.EventArgClasses
{
    public class ContainerListViewEventArgs : EventArgs
    {
        public ContainerListViewEventArgs(TreeListNode item) { Item = item; }
        public TreeListNode Item { get; private set; }
    }

    public class TreeListViewItemDropEventArgs : EventArgs
    {
        public TreeListViewItemDropEventArgs(IList<TreeListNode> item, TreeListNode targetNode, Point mousePosition)
        {
            Item = new ReadOnlyCollection<TreeListNode>(item);
            TargetNode = targetNode;
            MousePosition = mousePosition;
        }
        /// <summary>The dropped nodes.</summary>
        public ReadOnlyCollection<TreeListNode> Item { get; private set; }
        /// <summary>The node under the mouse at the drop, or Nothing.</summary>
        public TreeListNode TargetNode { get; private set; }
        /// <summary>The drop position in the list's client coordinates.</summary>
        public Point MousePosition { get; private set; }
    }
}

namespace WinControls.ListView.Delegates
{
    public delegate void ContainerListViewEventHandler(object sender, ContainerListViewEventArgs e);
    public delegate void TreeListViewItemDropEventHandler(object sender, TreeListViewItemDropEventArgs e);
}

namespace WinControls.ListView.Collections
{
    /// <summary>The child nodes of a node, or the top-level nodes of a TreeListView.</summary>
    public class TreeListNodeCollection : Collection<TreeListNode>
    {
        internal readonly TreeListNode OwnerNode;
        internal readonly TreeListView OwnerView;
        internal TreeListNodeCollection(TreeListNode owner) { OwnerNode = owner; }
        internal TreeListNodeCollection(TreeListView owner) { OwnerView = owner; }

        TreeListView View { get { return OwnerView ?? OwnerNode?.ListView; } }

        protected override void InsertItem(int index, TreeListNode item)
        {
            item.Remove();
            item.parent = OwnerNode;
            item.ownerView = OwnerView;
            base.InsertItem(index, item);
            View?.StructureChanged();
        }

        protected override void RemoveItem(int index)
        {
            var n = this[index];
            base.RemoveItem(index);
            n.parent = null; n.ownerView = null;
            View?.StructureChanged();
        }

        protected override void ClearItems()
        {
            foreach (var n in this) { n.parent = null; n.ownerView = null; }
            base.ClearItems();
            View?.StructureChanged();
        }
    }

    public class TreeListSubItem
    {
        readonly string text;
        public TreeListSubItem(string text) { this.text = text ?? ""; }
        public string Text { get { return text; } }
    }

    /// <summary>The texts shown in the columns after the first.</summary>
    public class TreeListSubItemCollection : Collection<TreeListSubItem>
    {
        readonly TreeListNode owner;
        internal TreeListSubItemCollection(TreeListNode owner) { this.owner = owner; }
        protected override void InsertItem(int index, TreeListSubItem item) { base.InsertItem(index, item); owner.Changed(); }
        public TreeListSubItem Add(string text) { var s = new TreeListSubItem(text); Add(s); return s; }
    }

    public class ContainerColumnHeaderCollection
    {
        readonly System.Windows.Forms.ListView owner;
        internal ContainerColumnHeaderCollection(System.Windows.Forms.ListView owner) { this.owner = owner; }
        /// <summary>
        /// This stub's column collection has only AddRange, which hands the columns to the Windows
        /// Forms ListView; the library's column collection can also be read back and indexed, while
        /// here that is possible only through the base ListView.Columns.
        /// </summary>
        public void AddRange(ContainerColumnHeader[] columns) { owner.Columns.AddRange(columns); }
    }
}

namespace WinControls.ListView
{
    /// <summary>A column of the list; Font and ForeColor are kept for the header.</summary>
    public class ContainerColumnHeader : ColumnHeader
    {
        public Font Font { get; set; }
        public Color ForeColor { get; set; } = SystemColors.ControlText;
    }

    /// <summary>One node of a TreeListView: text, sub-items, child nodes and check/selection state.</summary>
    public class TreeListNode
    {
        internal TreeListNode parent;
        internal TreeListView ownerView;
        string text = "";
        bool isChecked, selected, expanded;
        int imageIndex = -1;
        Color foreColor = Color.Empty;

        public TreeListNode()
        {
            Nodes = new TreeListNodeCollection(this);
            SubItems = new TreeListSubItemCollection(this);
        }

        public TreeListNodeCollection Nodes { get; private set; }
        public TreeListSubItemCollection SubItems { get; private set; }
        public object Tag { get; set; }
        public virtual string Text { get { return text; } set { text = value ?? ""; Changed(); } }
        public int ImageIndex { get { return imageIndex; } set { imageIndex = value; Changed(); } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; Changed(); } }

        /// <summary>The parent node; Nothing for a top-level node.</summary>
        public TreeListNode Parent { get { return parent; } }

        /// <summary>The TreeListView that holds this node (through its top-level ancestor).</summary>
        public TreeListView ListView
        {
            get
            {
                var n = this;
                while (n.parent != null) n = n.parent;
                return n.ownerView;
            }
        }

        public int Level { get { int l = 0; for (var p = parent; p != null; p = p.parent) l++; return l; } }

        /// <summary>The texts from the top-level node down to this one, joined by the list's PathSeparator.</summary>
        public string FullPath
        {
            get
            {
                var parts = new List<string>();
                for (var n = this; n != null; n = n.parent) parts.Insert(0, n.Text);
                return string.Join("\\", parts);
            }
        }

        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                var v = ListView;
                if (v != null) v.NodeChecked(this); else Changed();
            }
        }

        public bool Selected
        {
            get { return selected; }
            set
            {
                if (selected == value) return;
                selected = value;
                var v = ListView;
                if (v != null) v.NodeSelected(this); else Changed();
            }
        }

        public bool IsExpanded { get { return expanded; } }

        public void Expand() { if (!expanded) { expanded = true; ListView?.StructureChanged(); } }
        public void Collapse() { if (expanded) { expanded = false; ListView?.StructureChanged(); } }
        public void Toggle() { if (expanded) Collapse(); else Expand(); }

        /// <summary>Takes the node out of the collection that holds it.</summary>
        public void Remove()
        {
            if (parent != null) parent.Nodes.Remove(this);
            else if (ownerView != null) ownerView.Nodes.Remove(this);
        }

        internal void Changed() { ListView?.NodeChanged(this); }
    }

    /// <summary>A Details-view list with the grid, column and border settings of the container list.</summary>
    public class ContainerListView : System.Windows.Forms.ListView
    {
        public enum GridLineSelections { None, Horizontal, Both }

        public ContainerListView()
        {
            View = View.Details;
            FullRowSelect = true;
            Columns = new ContainerColumnHeaderCollection(this);
        }

        public new ContainerColumnHeaderCollection Columns { get; private set; }

        GridLineSelections gridLines = GridLineSelections.None;
        public new GridLineSelections GridLines
        {
            get { return gridLines; }
            // Horizontal and Both both switch on the Windows Forms grid, which always draws
            // horizontal and vertical lines together, so this stub cannot show horizontal lines
            // alone as the library's Horizontal setting does.
            set { gridLines = value; base.GridLines = value != GridLineSelections.None; }
        }

        BorderStyleType borderStyle = BorderStyleType.Fixed3D;
        public new BorderStyleType BorderStyle
        {
            get { return borderStyle; }
            set
            {
                borderStyle = value;
                base.BorderStyle = value == BorderStyleType.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.Fixed3D;
            }
        }

        /// <summary>
        /// Stored only: the Windows Forms ListView draws its grid lines in a system color, so in
        /// this stub the value changes nothing, unlike the library, which paints its grid lines in
        /// this color.
        /// </summary>
        public Color GridLineColor { get; set; } = SystemColors.ControlLight;
        public bool ColumnSortColorEnabled { get; set; }
        /// <summary>
        /// Stored only: rows keep the height the Windows Forms ListView gives them from its font
        /// and image list, whereas the library lays its rows out at this height.
        /// </summary>
        public int RowHeight { get; set; } = 18;
        /// <summary>How a click on a row's check box area checks it (kept for the callers).</summary>
        public ItemActivation CheckBoxSelection { get; set; } = ItemActivation.Standard;

        public ImageList ImageList { get { return SmallImageList; } set { SmallImageList = value; } }
    }

    /// <summary>
    /// A tree list: top-level Nodes, each with sub-items shown in the columns after the first and
    /// child nodes shown indented under it when expanded. Rows can be checked, selected and dragged
    /// onto another row (ItemDrop); files dropped from outside raise the usual DragDrop.
    /// Click the arrow before a row's text, or press Right/Left, to expand or collapse it.
    /// </summary>
    public class TreeListView : ContainerListView
    {
        const string DragFormat = "WinControls.ListView.TreeListNodes";
        const int IndentWidth = 16;
        bool syncing, rebuildPending;

        public TreeListView()
        {
            Nodes = new TreeListNodeCollection(this);
        }

        public TreeListNodeCollection Nodes { get; private set; }
        /// <summary>
        /// This stub draws no lines between nodes, so the color is never used, unlike the library,
        /// which draws the tree's root lines in it.
        /// </summary>
        public Color RootLineColor { get; set; } = SystemColors.ControlDark;
        public int DefaultImageIndex { get; set; } = -1;
        public int DefaultSelectedImageIndex { get; set; } = -1;
        /// <summary>Lets rows be dragged onto other rows, raising ItemDrop.</summary>
        public bool AllowDefaultDragDrop { get; set; }
        /// <summary>When a node is checked, the checks of its descendants are taken off.</summary>
        public bool TurnoffChildrenChecksIfParentChecked { get; set; }

        public event Delegates.ContainerListViewEventHandler AfterSelect;
        public event Delegates.ContainerListViewEventHandler AfterCheckStateChanged;
        public event MouseEventHandler ContextMenuRequested;
        public event Delegates.TreeListViewItemDropEventHandler ItemDrop;

        IEnumerable<TreeListNode> AllNodes { get { return Walk(Nodes); } }

        static IEnumerable<TreeListNode> Walk(IEnumerable<TreeListNode> nodes)
        {
            foreach (var n in nodes.ToList())
            {
                yield return n;
                foreach (var c in Walk(n.Nodes)) yield return c;
            }
        }

        /// <summary>The checked nodes at any level, in tree order.</summary>
        public new List<TreeListNode> CheckedItems { get { return AllNodes.Where(n => n.Checked).ToList(); } }

        /// <summary>The selected nodes at any level, in tree order.</summary>
        public new List<TreeListNode> SelectedItems { get { return AllNodes.Where(n => n.Selected).ToList(); } }

        public TreeListNode SelectedNode
        {
            get { return AllNodes.FirstOrDefault(n => n.Selected); }
            set
            {
                foreach (var n in AllNodes.Where(n => n.Selected && n != value).ToList()) n.Selected = false;
                if (value != null) value.Selected = true;
            }
        }

        /// <summary>Rebuilds the rows from the nodes now.</summary>
        public void UpdateItems() { rebuildPending = false; Rebuild(); }

        internal void StructureChanged()
        {
            if (rebuildPending) return;
            rebuildPending = true;
            if (IsHandleCreated && !IsDisposed) BeginInvoke((Action)(() => { if (rebuildPending) UpdateItems(); }));
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            if (rebuildPending) UpdateItems();
        }

        internal void NodeChanged(TreeListNode node)
        {
            var row = RowOf(node);
            if (row == null) { StructureChanged(); return; }
            Fill(row, node);
        }

        internal void NodeChecked(TreeListNode node)
        {
            if (node.Checked && TurnoffChildrenChecksIfParentChecked)
                foreach (var c in Walk(node.Nodes)) c.Checked = false;
            var row = RowOf(node);
            if (row != null && row.Checked != node.Checked) { syncing = true; try { row.Checked = node.Checked; } finally { syncing = false; } }
            AfterCheckStateChanged?.Invoke(this, new ContainerListViewEventArgs(node));
        }

        internal void NodeSelected(TreeListNode node)
        {
            if (node.Selected && !MultiSelect)
                foreach (var n in AllNodes.Where(n => n.Selected && n != node).ToList()) n.Selected = false;
            var row = RowOf(node);
            if (row != null && row.Selected != node.Selected) { syncing = true; try { row.Selected = node.Selected; } finally { syncing = false; } }
            if (node.Selected) AfterSelect?.Invoke(this, new ContainerListViewEventArgs(node));
        }

        ListViewItem RowOf(TreeListNode node)
        {
            foreach (ListViewItem it in Items) if (it.Tag == node) return it;
            return null;
        }

        static string Prefix(TreeListNode n)
        {
            // Where the library draws indentation and expand glyphs itself, this stub draws the
            // tree as text at the start of the first column: four spaces per level, then an arrow
            // for a node with children or three spaces for a leaf. A row's ListViewItem.Text
            // therefore differs from the node's Text; for example, an expanded level-1 node with
            // children named "a" shows four spaces, "▾ " and then "a".
            return new string(' ', n.Level * 4) + (n.Nodes.Count == 0 ? "   " : n.IsExpanded ? "▾ " : "▸ ");
        }

        void Fill(ListViewItem row, TreeListNode n)
        {
            syncing = true;
            try
            {
                row.Text = Prefix(n) + n.Text;
                while (row.SubItems.Count > 1) row.SubItems.RemoveAt(1);
                foreach (var s in n.SubItems) row.SubItems.Add(s.Text);
                row.ImageIndex = n.ImageIndex >= 0 ? n.ImageIndex : n.Selected && DefaultSelectedImageIndex >= 0 ? DefaultSelectedImageIndex : DefaultImageIndex;
                row.UseItemStyleForSubItems = true;
                if (!n.ForeColor.IsEmpty) row.ForeColor = n.ForeColor;
                row.Checked = n.Checked;
                row.Selected = n.Selected;
            }
            finally { syncing = false; }
        }

        void Rebuild()
        {
            syncing = true;
            BeginUpdate();
            try
            {
                Items.Clear();
                var rows = new List<ListViewItem>();
                AddRows(Nodes, rows);
                Items.AddRange(rows.ToArray());
                foreach (var r in rows) Fill(r, (TreeListNode)r.Tag);
            }
            finally { EndUpdate(); syncing = false; }
        }

        static void AddRows(IEnumerable<TreeListNode> nodes, List<ListViewItem> rows)
        {
            foreach (var n in nodes)
            {
                rows.Add(new ListViewItem { Tag = n });
                if (n.IsExpanded) AddRows(n.Nodes, rows);
            }
        }

        TreeListNode NodeAt(Point client)
        {
            var it = GetItemAt(client.X, client.Y);
            return it?.Tag as TreeListNode;
        }

        protected override void OnItemChecked(ItemCheckedEventArgs e)
        {
            base.OnItemChecked(e);
            if (syncing) return;
            var n = e.Item.Tag as TreeListNode;
            if (n != null) n.Checked = e.Item.Checked;
        }

        protected override void OnItemSelectionChanged(ListViewItemSelectionChangedEventArgs e)
        {
            base.OnItemSelectionChanged(e);
            if (syncing) return;
            var n = e.Item.Tag as TreeListNode;
            if (n != null) n.Selected = e.IsSelected;
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            var it = GetItemAt(e.X, e.Y);
            var n = it?.Tag as TreeListNode;
            if (n == null || n.Nodes.Count == 0 || e.Button != MouseButtons.Left) return;
            var label = it.GetBounds(ItemBoundsPortion.Label);
            int glyphEnd = label.X + TextRenderer.MeasureText(Prefix(n), Font).Width;
            if (e.X >= label.X - 2 && e.X <= glyphEnd) { n.Toggle(); UpdateItems(); }
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            var n = FocusedItem?.Tag as TreeListNode;
            if (n == null) return;
            if (e.KeyCode == Keys.Right || e.KeyCode == Keys.Add) { n.Expand(); UpdateItems(); e.Handled = true; }
            else if (e.KeyCode == Keys.Left || e.KeyCode == Keys.Subtract) { n.Collapse(); UpdateItems(); e.Handled = true; }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (e.Button == MouseButtons.Right) ContextMenuRequested?.Invoke(this, e);
        }

        protected override void OnItemDrag(ItemDragEventArgs e)
        {
            base.OnItemDrag(e);
            if (!AllowDefaultDragDrop) return;
            var nodes = SelectedItems;
            var dragged = (e.Item as ListViewItem)?.Tag as TreeListNode;
            if (dragged != null && !nodes.Contains(dragged)) nodes = new List<TreeListNode> { dragged };
            if (nodes.Count > 0) DoDragDrop(new DataObject(DragFormat, nodes), DragDropEffects.Move | DragDropEffects.Copy);
        }

        protected override void OnDragOver(DragEventArgs e)
        {
            base.OnDragOver(e);
            if (e.Data.GetDataPresent(DragFormat)) e.Effect = DragDropEffects.Move;
        }

        protected override void OnDragDrop(DragEventArgs e)
        {
            var nodes = e.Data.GetDataPresent(DragFormat) ? e.Data.GetData(DragFormat) as List<TreeListNode> : null;
            if (nodes == null) { base.OnDragDrop(e); return; }
            var p = PointToClient(new Point(e.X, e.Y));
            ItemDrop?.Invoke(this, new TreeListViewItemDropEventArgs(nodes, NodeAt(p), p));
        }
    }
}
