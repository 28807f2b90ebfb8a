/*
 * Picks the cell template for the assigned-class column. Rows whose node wraps an IDocument get
 * the document template, and every other row gets the general template.
 */
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation.Interfaces;
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    public class BatchViewerAssignedClassTemplateSelector : DataTemplateSelector
    {
        public DataTemplate GeneralColumnTemplate { get; set; }
        public DataTemplate DocumentColumnAssignedClassTemplate { get; set; }

        public override DataTemplate SelectTemplate(object item, DependencyObject container)
        {
            BatchTreeNode node = item as BatchTreeNode;

            // The as-cast yields null for anything that is not a BatchTreeNode, so such items also
            // get the general template.
            if (node != null && node.BatchTreeItem is IDocument)
                return DocumentColumnAssignedClassTemplate;

            return GeneralColumnTemplate;
        }
    }
}
