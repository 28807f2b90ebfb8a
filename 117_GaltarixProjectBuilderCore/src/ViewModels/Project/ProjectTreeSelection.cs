/*
 * Holds the nodes selected in the project pane; the first node is the primary one, from which the
 * selected class, folder, parent and type are derived. Select and ClearProjectTreeSelection
 * replace the list and raise SelectionRequested so that the pane can show the new selection.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.Project
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Galtarix.ProjectBuilder.Core.ProjectTree;
    using Galtarix.ProjectBuilder.Core.ProjectTree.Extensions;

    /// <summary>
    /// The nodes selected in the project pane; the pane sets them when its selection changes.
    /// </summary>
    public class ProjectTreeSelection : IProjectTreeSelection
    {
        public string FriendlyName => "Project tree selection";

        public bool IsCut { get; set; }

        public List<INode> SelectedItems { get; set; } = new List<INode>();

        /// <summary>Tells the pane to select the nodes given (Select, SetSelectedClass).</summary>
        public event Action<IList<INode>> SelectionRequested;

        public object SelectedParent => SelectedItem?.Parent;

        /// <summary>
        /// A class node is its own selected class; for any other node, GetParentClass of that node
        /// is used.
        /// </summary>
        public IClass SelectedClass => SelectedItem == null ? null : SelectedItem as IClass ?? SelectedItem.GetParentClass();

        public IFolder SelectedFolder => SelectedItem == null ? null : SelectedItem as IFolder ?? SelectedItem.GetParentFolder();

        public INode SelectedItem => SelectedItems != null && SelectedItems.Count > 0 ? SelectedItems[0] : null;

        public Type SelectedType => SelectedItem?.GetType();

        /// <summary>
        /// Also true for an empty or single selection, since zero or one distinct parent counts as
        /// the same.
        /// </summary>
        public bool SelectedHaveSameParent => SelectedItems.Select(node => node.Parent).Distinct().Count() <= 1;

        public bool SelectedHaveSameType => SelectedItems.Select(node => node.GetType()).Distinct().Count() <= 1;

        public void ClearProjectTreeSelection()
        {
            // A new list replaces the old one, so a list the pane received from an earlier request
            // is left unchanged.
            SelectedItems = new List<INode>();
            SelectionRequested?.Invoke(SelectedItems);
        }

        public void Select(INode item, bool forceSelection = false)
        {
            // Skips the request when the item is already the only selected node, so reselecting it
            // raises no event; forceSelection raises the event anyway.
            if (forceSelection || SelectedItems.Count != 1 || SelectedItem != item)
            {
                SelectedItems = new List<INode> { item };
                SelectionRequested?.Invoke(SelectedItems);
            }
        }

        public void SetSelectedClass(IClass oClass)
        {
            Select(oClass);
        }

        /// <summary>The name of the field group that holds the node, or null.</summary>
        public string GetFieldGroupName(INode selectedNode)
        {
            return NodeOperations.Find<FieldGroup>(selectedNode, true)?.Name;
        }
    }
}
