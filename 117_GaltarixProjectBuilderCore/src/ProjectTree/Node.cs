namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using System.Collections.ObjectModel;
    using System.Collections.Specialized;

    /// <summary>
    /// Base of the project tree's nodes: a named node with ordered sub-nodes; a node added to
    /// SubNodes gets this node as its Parent.
    /// </summary>
    public abstract class Node : INode
    {
        protected Node(string name)
        {
            Name = name;
            SubNodes = new ObservableCollection<Node>();
            SubNodes.CollectionChanged += OnSubNodesChanged;
        }

        public string Name { get; set; }

        public Node Parent { get; private set; }

        public ObservableCollection<Node> SubNodes { get; }

        public FilterType Filter { get; set; }

        public event System.Action<bool> ExpandAction;

        /// <summary>
        /// The first sub-node of type T with the given name, searched depth first when recursive;
        /// null if there is none.
        /// </summary>
        public static T Find<T>(Node parent, string name, bool recursive) where T : Node
        {
            foreach (var subNode in parent.SubNodes)
            {
                if (subNode is T found && found.Name == name)
                {
                    return found;
                }

                if (recursive)
                {
                    var inSubNode = Find<T>(subNode, name, true);
                    if (inSubNode != null)
                    {
                        return inSubNode;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// The nearest node of type T above this one, or null.
        /// </summary>
        protected T FindAncestor<T>() where T : Node
        {
            for (var node = Parent; node != null; node = node.Parent)
            {
                if (node is T found)
                {
                    return found;
                }
            }

            return null;
        }

        private void OnSubNodesChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.NewItems == null)
            {
                return;
            }

            foreach (Node added in e.NewItems)
            {
                added.Parent = this;
            }
        }
    }
}
