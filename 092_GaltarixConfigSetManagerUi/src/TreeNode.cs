using System.Collections.Generic;

namespace Galtarix.ConfigSetManager.Ui
{
    /// <summary>
    /// A value with the nodes below it; the dialog keeps the property grid's expanded records in such a tree.
    /// </summary>
    public class TreeNode<T>
    {
        public TreeNode(T item)
        {
            Item = item;
        }

        public T Item { get; private set; }

        public List<TreeNode<T>> Children { get; set; }
    }
}
