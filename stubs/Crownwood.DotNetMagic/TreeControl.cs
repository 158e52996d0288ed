// Stand-in for Crownwood.DotNetMagic TreeControl and Node, written from the callers: not the vendor's library.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Crownwood.DotNetMagic.Controls
{
    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(Node node) { Node = node; }
        public Node Node { get; }
    }

    public class StartDragEventArgs : EventArgs
    {
        public StartDragEventArgs(Node node) { Node = node; }
        public Node Node { get; }
        public DragDropEffects Effect { get; set; }
    }

    public class NodeCollection : IEnumerable
    {
        readonly TreeNodeCollection inner;
        internal NodeCollection(TreeNodeCollection inner) { this.inner = inner; }
        public int Count => inner.Count;
        public Node this[int index] => (Node)inner[index];
        public Node Add(Node node) { inner.Add(node); return node; }
        public void AddRange(Node[] nodes) => inner.AddRange(nodes);
        public void Remove(Node node) => inner.Remove(node);
        public void Clear() => inner.Clear();
        public IEnumerator GetEnumerator() => inner.OfType<Node>().ToList().GetEnumerator();
    }

    public class Node : TreeNode
    {
        // Node images share one list; key "" is a blank, for nodes without an image.
        internal static readonly ImageList Images = new ImageList { ColorDepth = ColorDepth.Depth32Bit, Images = { { "", new Bitmap(16, 16) } } };
        NodeCollection nodes;
        Image image;
        bool visible = true;

        public Node() { }
        public Node(string text) : base(text) { }

        public new NodeCollection Nodes => nodes ?? (nodes = new NodeCollection(base.Nodes));
        public new Node Parent => base.Parent as Node;
        public string Key { get => Name; set => Name = value; }
        public new int ImageIndex { get; set; }
        public bool Selectable { get; set; } = true;
        public bool Expanded { get => IsExpanded; set { if (value) Expand(); else Collapse(); } }

        public Image Image
        {
            get => image;
            set
            {
                image = value;
                var key = value == null ? "" : RuntimeHelpers.GetHashCode(value).ToString();
                if (!Images.Images.ContainsKey(key)) Images.Images.Add(key, value);
                ImageKey = SelectedImageKey = key;
            }
        }

        // A hidden node leaves the tree.
        public bool Visible { get => visible; set { visible = value; if (!value) Remove(); } }

        public void Select() { if (TreeView != null) TreeView.SelectedNode = this; }
        public void Deselect() { if (TreeView != null && TreeView.SelectedNode == this) ((TreeControl)TreeView).DeselectAll(); }
    }

    public class TreeControl : TreeView
    {
        public delegate void NodeEventHandler(TreeControl tc, NodeEventArgs e);
        public delegate void StartDragEventHandler(TreeControl tc, StartDragEventArgs e);
        public delegate void NodeDragDropEventHandler(TreeControl tc, Node n, DragEventArgs e);
        public new event NodeEventHandler AfterSelect;
        public event EventHandler AfterSelectionChanged;
        public event StartDragEventHandler NodeDrag;
        public event NodeDragDropEventHandler NodeDragEnter, NodeDragOver, NodeDragDrop;

        NodeCollection nodes;
        LineBoxVisibility lineVisibility = LineBoxVisibility.InGroupBox, boxVisibility = LineBoxVisibility.InGroupBox;

        public TreeControl() { ImageList = Node.Images; ImageKey = SelectedImageKey = ""; HideSelection = false; }

        public new NodeCollection Nodes => nodes ?? (nodes = new NodeCollection(base.Nodes));
        public new Node SelectedNode { get => base.SelectedNode as Node; set => base.SelectedNode = value; }
        /// <summary>
        /// Holds at most the one SelectedNode. This stub has no multiple selection, unlike
        /// DotNetMagic's TreeControl, where SelectMode can let several nodes be selected at once.
        /// </summary>
        public List<Node> SelectedNodes => SelectedNode == null ? new List<Node>() : new List<Node> { SelectedNode };
        public Node FocusNode { get => SelectedNode; set { if (value != null) SelectedNode = value; } }
        public SelectMode SelectMode { get; set; }
        public new TreeBorderStyle BorderStyle { get; set; }
        /// <summary>
        /// These group and hot-tracking colours, the font and the border styles are only stored.
        /// Nothing in this stub paints them, whereas DotNetMagic draws group nodes and hovered
        /// nodes with them.
        /// </summary>
        public Color GroupBackColor { get; set; }
        public Font GroupFont { get; set; }
        public GroupBorderStyle GroupBorderStyle { get; set; }
        public Color HotBackColor { get; set; }
        public Color HotForeColor { get; set; }
        public Color SelectedNoFocusBackColor { get; set; }
        public ScrollVisibility VerticalScrollbar { get; set; }
        public ScrollVisibility HorizontalScrollbar { get; set; }
        public LineBoxVisibility LineVisibility { get => lineVisibility; set { lineVisibility = value; ShowLines = ShowRootLines = value != LineBoxVisibility.Nowhere; } }
        public LineBoxVisibility BoxVisibility { get => boxVisibility; set { boxVisibility = value; ShowPlusMinus = value != LineBoxVisibility.Nowhere; } }
        /// <summary>
        /// An empty body here. DotNetMagic applies the chosen preset of appearance settings to the
        /// tree.
        /// </summary>
        public void SetTreeControlStyle(TreeControlStyles style) { }

        public void DeselectAll()
        {
            base.SelectedNode = null;
            AfterSelectionChanged?.Invoke(this, EventArgs.Empty);
        }

        public Node GetNodeFromKey(string key) => base.Nodes.Find(key, true).OfType<Node>().FirstOrDefault();

        // The node whose row holds the given client y.
        public Node GetNodeAt(int y)
        {
            for (var n = TopNode; n != null; n = n.NextVisibleNode)
                if (y >= n.Bounds.Top && y < n.Bounds.Bottom) return n as Node;
            return null;
        }

        // Node coordinates start 20 pixels before the node's text, where its image sits.
        public Point ClientPointToNode(Point p)
        {
            var n = GetNodeAt(p.Y);
            return n == null ? p : new Point(p.X - n.Bounds.Left + 20, p.Y - n.Bounds.Top);
        }

        protected override void OnBeforeSelect(TreeViewCancelEventArgs e)
        {
            base.OnBeforeSelect(e);
            if (e.Node is Node n && !n.Selectable) e.Cancel = true;
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            AfterSelect?.Invoke(this, new NodeEventArgs(e.Node as Node));
            AfterSelectionChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnItemDrag(ItemDragEventArgs e)
        {
            base.OnItemDrag(e);
            if (e.Item is Node n) NodeDrag?.Invoke(this, new StartDragEventArgs(n));
        }

        Node DropNode(DragEventArgs e) => GetNodeAt(PointToClient(new Point(e.X, e.Y)).Y);
        protected override void OnDragEnter(DragEventArgs e) { base.OnDragEnter(e); NodeDragEnter?.Invoke(this, DropNode(e), e); }
        protected override void OnDragOver(DragEventArgs e) { base.OnDragOver(e); NodeDragOver?.Invoke(this, DropNode(e), e); }
        protected override void OnDragDrop(DragEventArgs e)
        {
            base.OnDragDrop(e);
            var n = DropNode(e);
            if (n != null) NodeDragDrop?.Invoke(this, n, e);
        }
    }
}
