/*
 * Selects the classify-column cell template. Document rows get DocumentColumnClassifyTemplate, and
 * all other rows get the shared general template.
 */
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation.Interfaces;
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    public class BatchViewerClassifyTemplateSelector : DataTemplateSelector
    {
        public DataTemplate GeneralColumnTemplate { get; set; }
        public DataTemplate DocumentColumnClassifyTemplate { get; set; }

        public override DataTemplate SelectTemplate(object item, DependencyObject container)
        {
            BatchTreeNode node = item as BatchTreeNode;

            // The null check covers items that are not BatchTreeNode instances, which otherwise
            // could not be tested for IDocument.
            if (node != null && node.BatchTreeItem is IDocument)
                return DocumentColumnClassifyTemplate;

            return GeneralColumnTemplate;
        }
    }
}
