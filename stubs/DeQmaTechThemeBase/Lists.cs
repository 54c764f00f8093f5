// Stand-in for the maker's theme library (DeQmaTechThemeBase): combo boxes, the tree view with node texts, the list view hosting controls and the path crumb bar.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DeQmaTechThemeBase
{
    /// <summary>A flat combo box; StartIndex and Value select an item by index.</summary>
    public class FlatComboBox : System.Windows.Forms.ComboBox
    {
        int start;
        public Color BaseColour { get; set; } = Color.White;
        public Color BorderColour { get; set; } = Color.Gray;
        public Color FontColour { get { return ForeColor; } set { ForeColor = value; } }
        public Color LineColour { get; set; } = Color.DodgerBlue;
        public Color SqaureColour { get; set; } = Color.DodgerBlue;
        public Color SqaureHoverColour { get; set; } = Color.DeepSkyBlue;

        public int StartIndex
        {
            get { return start; }
            set { start = value; if (value >= 0 && value < Items.Count) SelectedIndex = value; }
        }

        /// <summary>The selected index.</summary>
        public int Value
        {
            get { return SelectedIndex; }
            set { if (value >= -1 && value < Items.Count) SelectedIndex = value; }
        }

        /// <summary>Draws an item (owner-drawn, as the callers set it): its text in FontColour on BaseColour, or white on SqaureColour when selected.</summary>
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            base.OnDrawItem(e);
            if (e.Index < 0 || e.Index >= Items.Count) return;
            bool sel = (e.State & DrawItemState.Selected) != 0;
            using (var b = new SolidBrush(sel ? SqaureColour : BaseColour)) e.Graphics.FillRectangle(b, e.Bounds);
            TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), Font, e.Bounds, sel ? Color.White : FontColour, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.NoPrefix);
        }
    }

    /// <summary>A combo box with line and base colours.</summary>
    public class LinesCombobox : System.Windows.Forms.ComboBox
    {
        public Color BaseBackgroundColor { get { return BackColor; } set { BackColor = value; } }
        public Color BaseColor { get; set; } = Color.White;
        public Color LinesColor { get; set; } = Color.Gray;
        public Color TextColor { get { return ForeColor; } set { ForeColor = value; } }
    }

    /// <summary>A bar showing FullPath as crumbs split at PathSeparator.</summary>
    public class CrumbEX : Control
    {
        string fullPath = "";
        readonly List<Rectangle> crumbs = new List<Rectangle>();
        int hot = -1;

        public CrumbEX()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.SupportsTransparentBackColor, true);
            Size = new Size(140, 22);
        }

        public string FullPath
        {
            get { return fullPath; }
            set { fullPath = value ?? ""; if (AutoSize) Size = GetPreferredSize(Size.Empty); Invalidate(); }
        }

        public string PathSeparator { get; set; } = "\\";
        public int BackgroundAlpha { get; set; } = 255;
        public Color HoverBackColor { get; set; } = Color.LightBlue;
        public bool ShowDropDownArrow { get; set; }

        string[] Parts { get { return fullPath.Split(new[] { PathSeparator }, StringSplitOptions.RemoveEmptyEntries); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            crumbs.Clear();
            int x = 2;
            var parts = Parts;
            for (int i = 0; i < parts.Length; i++)
            {
                string t = parts[i] + (i < parts.Length - 1 ? " >" : "");
                var sz = TextRenderer.MeasureText(t, Font);
                var r = new Rectangle(x, 0, sz.Width, Height);
                if (i == hot) using (var b = new SolidBrush(HoverBackColor)) e.Graphics.FillRectangle(b, r);
                TextRenderer.DrawText(e.Graphics, t, Font, r, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.NoPrefix);
                crumbs.Add(r);
                x += sz.Width;
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            int h = crumbs.FindIndex(r => r.Contains(e.Location));
            if (h != hot) { hot = h; Invalidate(); }
        }

        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); hot = -1; Invalidate(); }

        public override Size GetPreferredSize(Size proposedSize)
        {
            return new Size(TextRenderer.MeasureText(fullPath.Replace(PathSeparator, " > "), Font).Width + 8, Height);
        }
    }
}

namespace DeQmaTechThemeBase.TreeView
{
    /// <summary>
    /// A tree view with hot-tracking colours; a VistaNode can show a PostText after its text. OpeningNode is raised
    /// before a node expands, NodeExpanded after it expanded; a double click opens a node that has no children yet, as a
    /// lazy tree does, raising both.
    /// </summary>
    public class VistaTreeView : System.Windows.Forms.TreeView
    {
        public class VistaNode : TreeNode
        {
            public string _ID { get; set; } = "";
            public string PostText { get; set; } = "";
            public Color PostTextColor { get; set; } = Color.Gray;
            public bool PostTextShow { get; set; }
        }

        public class VistaTreeEventArgs : TreeViewEventArgs
        {
            public VistaTreeEventArgs(TreeNode node, TreeViewAction action) : base(node, action) { }
        }

        public delegate void VistaTreeEventHandler(object sender, VistaTreeEventArgs e);

        public event VistaTreeEventHandler OpeningNode;
        public event VistaTreeEventHandler NodeExpanded;

        TreeNode hotNode;

        public VistaTreeView()
        {
            DrawMode = TreeViewDrawMode.OwnerDrawText;
            HotTracking = true;
        }

        public Color NodeColor { get; set; } = Color.Black;
        public Color NodeBaseColor { get; set; } = Color.White;
        public Color FontColorHotTracking { get; set; } = Color.DodgerBlue;
        public Color FontColorSelected { get; set; } = Color.White;
        public Font FontHotTracking { get; set; }

        protected override void OnBeforeExpand(TreeViewCancelEventArgs e)
        {
            base.OnBeforeExpand(e);
            if (!e.Cancel) OpeningNode?.Invoke(this, new VistaTreeEventArgs(e.Node, e.Action));
        }

        protected override void OnAfterExpand(TreeViewEventArgs e)
        {
            base.OnAfterExpand(e);
            NodeExpanded?.Invoke(this, new VistaTreeEventArgs(e.Node, e.Action));
        }

        protected override void OnNodeMouseDoubleClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseDoubleClick(e);
            if (e.Node.Nodes.Count > 0) return;
            OpeningNode?.Invoke(this, new VistaTreeEventArgs(e.Node, TreeViewAction.ByMouse));
            NodeExpanded?.Invoke(this, new VistaTreeEventArgs(e.Node, TreeViewAction.ByMouse));
        }

        protected override void OnNodeMouseHover(TreeNodeMouseHoverEventArgs e)
        {
            base.OnNodeMouseHover(e);
            if (hotNode != e.Node) { hotNode = e.Node; Invalidate(); }
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            if (hotNode != null) { hotNode = null; Invalidate(); }
        }

        protected override void OnDrawNode(DrawTreeNodeEventArgs e)
        {
            if (e.Bounds.IsEmpty) { e.DrawDefault = true; return; }
            bool sel = (e.State & TreeNodeStates.Selected) != 0, isHot = e.Node == hotNode;
            var font = isHot && FontHotTracking != null ? FontHotTracking : e.Node.NodeFont ?? Font;
            var color = sel ? FontColorSelected : isHot ? FontColorHotTracking : e.Node.ForeColor.IsEmpty ? NodeColor : e.Node.ForeColor;
            var size = TextRenderer.MeasureText(e.Node.Text ?? "", font);
            var r = new Rectangle(e.Bounds.X, e.Bounds.Y, size.Width, e.Bounds.Height);
            if (sel) e.Graphics.FillRectangle(SystemBrushes.Highlight, r);
            TextRenderer.DrawText(e.Graphics, e.Node.Text, font, r, color, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.NoPrefix);
            var v = e.Node as VistaNode;
            if (v != null && v.PostTextShow && !string.IsNullOrEmpty(v.PostText))
                TextRenderer.DrawText(e.Graphics, v.PostText, Font, new Point(r.Right + 4, r.Y + (r.Height - Font.Height) / 2), v.PostTextColor);
        }
    }
}

namespace DeQmaTechThemeBase.ListView
{
    /// <summary>A Details list view that hosts controls over cells (AddEmbeddedControl) and keeps them placed as the list scrolls or resizes.</summary>
    public class ListViewEmbeddedControls : System.Windows.Forms.ListView
    {
        class Embedded { public Control Control; public int Column, Row; }
        readonly List<Embedded> embedded = new List<Embedded>();

        public ListViewEmbeddedControls() { View = View.Details; }

        /// <summary>The back colour; setting it takes a text colour that reads on it (white on a dark one).</summary>
        public override Color BackColor
        {
            get { return base.BackColor; }
            set { base.BackColor = value; ForeColor = value.GetBrightness() < 0.5f ? Color.White : SystemColors.WindowText; }
        }

        /// <summary>Sizes the columns to their contents when the list is laid out.</summary>
        public bool AutoSizeColumns { get; set; }

        /// <summary>Places <paramref name="c"/> over the cell at column <paramref name="col"/> of row <paramref name="row"/>.</summary>
        public void AddEmbeddedControl(Control c, int col, int row)
        {
            if (col >= Columns.Count || row >= Items.Count) throw new ArgumentOutOfRangeException();
            if (embedded.RemoveAll(x => x.Control == c) == 0) Controls.Add(c);
            embedded.Add(new Embedded { Control = c, Column = col, Row = row });
            Place();
        }

        void Place()
        {
            foreach (var x in embedded)
            {
                if (x.Row >= Items.Count || x.Column >= Items[x.Row].SubItems.Count) { x.Control.Visible = false; continue; }
                var r = Items[x.Row].SubItems[x.Column].Bounds;
                if (x.Column == 0 && Columns.Count > 0) r.Width = Columns[0].Width;
                x.Control.Bounds = Rectangle.Inflate(r, -1, -1);
                x.Control.Visible = true;
            }
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            if (AutoSizeColumns && Items.Count > 0) AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent);
            Place();
        }

        protected override void OnColumnWidthChanged(ColumnWidthChangedEventArgs e) { base.OnColumnWidthChanged(e); Place(); }
        protected override void OnResize(EventArgs e) { base.OnResize(e); Place(); }
    }
}
