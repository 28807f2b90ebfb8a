/*
 * Chooses the classification-confidence cell template for each tree-list row. Only nodes wrapping
 * an IDocument get the document-specific template.
 */
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation.Interfaces;
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    public class BatchViewerClassificationConfidenceTemplateSelector : DataTemplateSelector
    {
        public DataTemplate GeneralColumnTemplate { get; set; }
        public DataTemplate DocumentColumnClassificationConfidenceTemplate { get; set; }

        public override DataTemplate SelectTemplate(object item, DependencyObject container)
        {
            BatchTreeNode node = item as BatchTreeNode;

            // Non-document nodes and items that are not BatchTreeNode instances fail this test,
            // and both get GeneralColumnTemplate. Either result is null if that template property
            // was never set.
            if (node != null && node.BatchTreeItem is IDocument)
                return DocumentColumnClassificationConfidenceTemplate;

            return GeneralColumnTemplate;
        }
    }
}
