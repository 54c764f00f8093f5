// Stand-in for DevComponents AdvTree (DevComponents.AdvTree): a tree of checkable nodes on the Windows Forms TreeView.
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
    public class NodeConnector : Component
    {
        public Color LineColor { get; set; } = SystemColors.ControlText;
    }

    /// <summary>The cell of a node that a check names; checked with its node.</summary>
    public class Cell
    {
        readonly Node owner;
        internal Cell(Node owner) { this.owner = owner; }
        public bool Checked { get { return owner.Checked; } }
    }

    /// <summary>A tree node with style, image and its own double-click event.</summary>
    public class Node : TreeNode
    {
        public ElementStyle Style { get; set; }
        public Image Image { get; set; }
        public bool CheckBoxVisible { get; set; }
        public eCheckBoxStyle CheckBoxStyle { get; set; }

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

        public event EventHandler NodeDoubleClick;

        /// <summary>Raises NodeDoubleClick as a double click on the node would.</summary>
        public void InvokeNodeDoubleClick(object sender, EventArgs e) { NodeDoubleClick?.Invoke(sender ?? this, e ?? EventArgs.Empty); }
    }

    public class AdvTreeCellEventArgs : EventArgs
    {
        public AdvTreeCellEventArgs(Cell cell) { Cell = cell; }
        public Cell Cell { get; private set; }
    }

    public delegate void AdvTreeCellEventHandler(object sender, AdvTreeCellEventArgs e);

    /// <summary>A tree of nodes that tells which are checked and raises a node's double-click on the node.</summary>
    public class AdvTree : TreeView, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { BeginUpdate(); }
        public void EndInit() { EndUpdate(); }

        public ElementStyle BackgroundStyle { get; } = new ElementStyle();
        public ElementStyle NodeStyle { get; set; }
        public List<ElementStyle> Styles { get; } = new List<ElementStyle>();
        public NodeConnector NodesConnector { get; set; }
        public bool AllowExternalDrop { get; set; }
        public bool DragDropEnabled { get; set; }

        /// <summary>The checked nodes of the whole tree, in tree order.</summary>
        public ReadOnlyCollection<Node> CheckedNodes
        {
            get { return All(Nodes).Where(n => n.Checked).ToList().AsReadOnly(); }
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

        protected override void OnAfterCheck(TreeViewEventArgs e)
        {
            base.OnAfterCheck(e);
            var n = e.Node as Node;
            AfterCheck?.Invoke(this, new AdvTreeCellEventArgs(n == null ? null : new Cell(n)));
        }

        protected override void OnNodeMouseDoubleClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseDoubleClick(e);
            (e.Node as Node)?.InvokeNodeDoubleClick(e.Node, e);
        }
    }
}
