// Stand-in for the maker's widget library (DraviRioLib.Widgets.TreeCombos): a combo box whose drop-down is a tree of nodes.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DraviRioLib.Widgets.TreeCombos
{
    public class ComboTreeNode
    {
        public ComboTreeNode() { Nodes = new ComboTreeNodeCollection(); }
        public string Text { get; set; } = "";
        public object Tag { get; set; }
        public int ImageIndex { get; set; } = -1;
        public ComboTreeNodeCollection Nodes { get; private set; }
    }

    public class ComboTreeNodeCollection : Collection<ComboTreeNode> { }

    /// <summary>Shows the selected node's text; its drop-down lists Nodes as a tree, and picking one sets SelectedNode.</summary>
    public class ComboTreeBox : Control
    {
        readonly ComboTreeNode root = new ComboTreeNode();
        ComboTreeNode selected;
        ToolStripDropDown dropDown;

        public ComboTreeBox()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.Selectable | ControlStyles.UserPaint, true);
            BackColor = SystemColors.Window;
            Size = new Size(150, 23);
        }

        public event EventHandler DropDown;

        public ComboTreeNodeCollection Nodes { get { return root.Nodes; } }
        public ImageList Images { get; set; }
        public int DropDownWidth { get; set; }
        const int DropDownHeight = 200;

        public ComboTreeNode SelectedNode
        {
            get { return selected; }
            set { selected = value; Invalidate(); }
        }

        [Browsable(false)]
        public override string Text { get { return selected?.Text ?? ""; } set { } }

        public bool DroppedDown
        {
            get { return dropDown != null && dropDown.Visible; }
            set { if (value) Open(); else dropDown?.Close(); }
        }

        void Open()
        {
            if (DroppedDown) return;
            DropDown?.Invoke(this, EventArgs.Empty);
            var tree = new TreeView { ImageList = Images, BorderStyle = BorderStyle.None, HideSelection = false, Size = new Size(DropDownWidth > 0 ? DropDownWidth : Width, DropDownHeight) };
            Fill(tree.Nodes, Nodes);
            tree.ExpandAll();
            tree.NodeMouseClick += (s, e) => { SelectedNode = (ComboTreeNode)e.Node.Tag; dropDown.Close(); };
            dropDown = new ToolStripDropDown { Padding = Padding.Empty, AutoClose = true };
            dropDown.Items.Add(new ToolStripControlHost(tree) { Padding = Padding.Empty, Margin = Padding.Empty, AutoSize = false, Size = tree.Size });
            dropDown.Show(this, new Point(0, Height));
        }

        void Fill(TreeNodeCollection target, ComboTreeNodeCollection source)
        {
            foreach (var n in source)
            {
                var t = new TreeNode(n.Text) { Tag = n, ImageIndex = Math.Max(0, n.ImageIndex), SelectedImageIndex = Math.Max(0, n.ImageIndex) };
                target.Add(t);
                Fill(t.Nodes, n.Nodes);
                if (n == selected) t.TreeView.SelectedNode = t;
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (e.Button == MouseButtons.Left) DroppedDown = !DroppedDown;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            int x = 4;
            if (selected != null && Images != null && selected.ImageIndex >= 0 && selected.ImageIndex < Images.Images.Count)
            {
                g.DrawImage(Images.Images[selected.ImageIndex], x, (Height - Images.ImageSize.Height) / 2);
                x += Images.ImageSize.Width + 2;
            }
            TextRenderer.DrawText(g, Text, Font, new Rectangle(x, 0, Width - x - 18, Height), ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            var a = new Point(Width - 12, Height / 2 - 2);
            g.FillPolygon(SystemBrushes.ControlText, new[] { a, new Point(a.X + 8, a.Y), new Point(a.X + 4, a.Y + 4) });
        }
    }
}
