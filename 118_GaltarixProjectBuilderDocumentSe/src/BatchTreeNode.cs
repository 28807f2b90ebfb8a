using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    /// <summary>
    /// A row of the batch tree: a folder, document or page of a document set. The item's Tag
    /// points back to its row.
    /// </summary>
    public class BatchTreeNode : TreeNode
    {
        private IBatchTreeItem _batchTreeItem;

        public IBatchTreeItem BatchTreeItem
        {
            get => _batchTreeItem;
            set
            {
                _batchTreeItem = value;
                if (value != null)
                {
                    value.Tag = this;
                }

                UpdateItem();
            }
        }

        public override string ToString()
        {
            return _batchTreeItem?.ToString() ?? string.Empty;
        }
    }
}
