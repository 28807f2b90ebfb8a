/*
 * Maps each tree-list row to a template by the kind of item its node wraps. The checks run in
 * order for FolderInfo, IDocument and IPageInfo.
 */
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    public class BatchViewerTemplateSelector : DataTemplateSelector
    {
        public DataTemplate FolderInfoTemplate { get; set; }
        public DataTemplate DocumentTemplate { get; set; }
        public DataTemplate PageInfoTemplate { get; set; }

        public override DataTemplate SelectTemplate(object item, DependencyObject container)
        {
            BatchTreeNode node = item as BatchTreeNode;

            if (node != null)
            {
                IBatchTreeItem bti = node.BatchTreeItem;

                // The first matching test wins, so an item satisfying several of these types gets
                // the earliest template in this order.
                if (bti is FolderInfo)
                    return FolderInfoTemplate;

                if (bti is IDocument)
                    return DocumentTemplate;

                if (bti is IPageInfo)
                    return PageInfoTemplate;
            }

            // Non-node items, and nodes whose item matches none of the three types, defer to the
            // base DataTemplateSelector.
            return base.SelectTemplate(item, container);
        }
    }
}
