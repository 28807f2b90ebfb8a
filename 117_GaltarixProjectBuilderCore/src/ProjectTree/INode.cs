namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// A node of the project tree (project, class, field, locator, rule, or a container of them).
    /// </summary>
    public interface INode
    {
        string Name { get; }

        Node Parent { get; }

        System.Collections.ObjectModel.ObservableCollection<Node> SubNodes { get; }

        /// <summary>How the tree shows the node's children: grouped, flat (their groups left out), shrunk or expanded.</summary>
        FilterType Filter { get; set; }

        /// <summary>Asks the tree to expand (true) or collapse (false) the node.</summary>
        event System.Action<bool> ExpandAction;
    }
}
