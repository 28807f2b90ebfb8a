using System.Collections.Generic;
using System.Linq;
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    /// <summary>
    /// The batch tree of a document set (folders, documents, pages) whose selection follows the
    /// selected items of the view model.
    /// </summary>
    public class BatchTree2 : TreeList
    {
        /// <summary>Selects the rows of the items (those that have a row).</summary>
        public void AddSelectedItems(IEnumerable<IBatchTreeItem> items)
        {
            foreach (var node in items.Select(item => item.Tag).OfType<BatchTreeNode>().Where(Items.Contains))
            {
                if (!SelectedItems.Contains(node))
                {
                    SelectedItems.Add(node);
                }
            }
        }

        /// <summary>Deselects the rows of the items.</summary>
        public void RemoveSelectedItems(IEnumerable<IBatchTreeItem> items)
        {
            foreach (var node in items.Select(item => item.Tag).OfType<BatchTreeNode>())
            {
                SelectedItems.Remove(node);
            }
        }

        /// <summary>Deselects every row whose item is a T.</summary>
        public void ResetSelectedItems<T>()
        {
            foreach (var node in SelectedItems.OfType<BatchTreeNode>().Where(node => node.BatchTreeItem is T).ToList())
            {
                SelectedItems.Remove(node);
            }
        }
    }
}
