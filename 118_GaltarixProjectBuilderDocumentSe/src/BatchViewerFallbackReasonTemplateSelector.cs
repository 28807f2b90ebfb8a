/*
 * Chooses the fallback-reason cell template. Nodes holding an IDocument get the document template,
 * and everything else gets the general one.
 */
using Galtarix.Shared.WPF.TreeList;
using Galtarix.Transformation.Interfaces;
using System.Windows;
using System.Windows.Controls;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    public class BatchViewerFallbackReasonTemplateSelector : DataTemplateSelector
    {
        public DataTemplate GeneralColumnTemplate { get; set; }
        public DataTemplate DocumentColumnFallbackReasonTemplate { get; set; }

        public override DataTemplate SelectTemplate(object item, DependencyObject container)
        {
            BatchTreeNode node = item as BatchTreeNode;

            // Because of the as-cast and null check, items of other types reach the general
            // template rather than throwing.
            if (node != null && node.BatchTreeItem is IDocument)
                return DocumentColumnFallbackReasonTemplate;

            return GeneralColumnTemplate;
        }
    }
}
