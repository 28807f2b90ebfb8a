using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;

namespace Galtarix.Bootstrapper.Ux.UI
{
    /// <summary>
    /// Wraps a RichTextBox in a UserControl and exposes its document as a dependency property, so a
    /// FlowDocument can be supplied through data binding.
    /// </summary>
    public class BindableRichTextBox : UserControl
    {
        /// <summary>
        /// The change callback registered here is the only path by which a new property value
        /// reaches the inner RichTextBox.
        /// </summary>
        public static readonly DependencyProperty DocumentProperty =
            DependencyProperty.Register(@"Document", typeof(FlowDocument), typeof(BindableRichTextBox),
                new PropertyMetadata(OnDocumentChanged));

        public BindableRichTextBox()
        {
            // The RTB field initializer runs before this constructor body, so the inner box
            // already exists when it becomes the content.
            Content = RTB;
        }

        private RichTextBox RTB = new RichTextBox();

        /// <summary>
        /// Gets or sets the document contained in the underlying RichTextBox.
        /// </summary>
        public FlowDocument Document
        {
            get { return (FlowDocument)GetValue(DocumentProperty); }
            set { SetValue(DocumentProperty, value); }
        }

        /// <summary>
        /// A null value is swapped for an empty FlowDocument, so clearing the bound document blanks
        /// the box instead of passing null to RichTextBox.
        /// </summary>
        private static void OnDocumentChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((BindableRichTextBox)d).RTB.Document = e.NewValue == null ? new FlowDocument() : (FlowDocument)e.NewValue;
        }

    }
}
