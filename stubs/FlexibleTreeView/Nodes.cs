// Stand-in for ARMSoft FlexibleTreeView, written from this program's calls: the nodes (Node,
// NodeWithImage) with their child collection and the deep search by Tag.
using System.Collections.ObjectModel;
using System.Drawing;

namespace ARMSoft.FlexibleTreeView
{
    /// <summary>
    /// A node reaches its tree by walking Parent links to the root, where alone OwnerTree is set.
    /// The collection reparents each inserted node, first removing it from any old parent, and
    /// tells that tree of every insert, replace, remove or clear, reporting each detached node
    /// beforehand.
    /// </summary>
    public class Node
    {
        internal FlexibleTreeView OwnerTree;   // set on the root only
        private string text;
        private bool expanded;

        public Node() { Nodes = new NodeCollection(this); }

        public Node Parent { get; internal set; }
        public NodeCollection Nodes { get; }
        public object Tag { get; set; }

        public string Text
        {
            get { return text; }
            set { text = value; Tree?.Invalidate(); }
        }

        public bool Expanded
        {
            get { return expanded; }
            set { expanded = value; Tree?.NodesChanged(); }
        }

        internal FlexibleTreeView Tree
        {
            get { Node n = this; while (n.Parent != null) n = n.Parent; return n.OwnerTree; }
        }

        // Depth-first search of all descendants for a node of type T whose Tag equals tag.
        public T FindChildNodeByTag<T>(object tag) where T : Node
        {
            foreach (Node child in Nodes)
            {
                T match = child as T;
                if (match != null && Equals(child.Tag, tag)) return match;
                match = child.FindChildNodeByTag<T>(tag);
                if (match != null) return match;
            }
            return null;
        }

        internal bool IsUnder(Node ancestor)
        {
            for (Node n = this; n != null; n = n.Parent) if (n == ancestor) return true;
            return false;
        }
    }

    public class NodeWithImage : Node
    {
        private Image image;
        public Image Image
        {
            get { return image; }
            set { image = value; Tree?.Invalidate(); }
        }
    }

    public class NodeCollection : Collection<Node>
    {
        private readonly Node owner;
        internal NodeCollection(Node owner) { this.owner = owner; }

        protected override void InsertItem(int index, Node item)
        {
            item.Parent?.Nodes.Remove(item);
            item.Parent = owner;
            base.InsertItem(index, item);
            owner.Tree?.NodesChanged();
        }

        protected override void SetItem(int index, Node item)
        {
            Detach(this[index]);
            item.Parent = owner;
            base.SetItem(index, item);
            owner.Tree?.NodesChanged();
        }

        protected override void RemoveItem(int index)
        {
            Detach(this[index]);
            base.RemoveItem(index);
            owner.Tree?.NodesChanged();
        }

        protected override void ClearItems()
        {
            foreach (Node n in this) Detach(n);
            base.ClearItems();
            owner.Tree?.NodesChanged();
        }

        private void Detach(Node n)
        {
            owner.Tree?.NodeRemoving(n);
            n.Parent = null;
        }
    }
}
