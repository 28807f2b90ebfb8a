/*
 * Toolbar user control for the field editor. Through its ImageView dependency property, markup can
 * link the toolbar to an image view control. When a toolbar raises the handled event, its built-in
 * overflow area is hidden.
 */
using System.Windows;
using System.Windows.Controls;
using Galtarix.Shared.WPF.ImageView;
using Galtarix.Shared.WPF.KGLViewControl;
using Galtarix.ProjectBuilder.DataIoManagement;

namespace Galtarix.ProjectBuilder.Dialogs.TotalAgility
{
    /// <summary>
    /// Interaction logic for FieldEditorToolbar.xaml
    /// </summary>
    public partial class FieldEditorToolbar : UserControl
    {
        /// <summary>
        /// Field Editor toolbar constructor.
        /// </summary>
        public FieldEditorToolbar()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Image view reference.
        /// </summary>
        public static readonly DependencyProperty ImageViewProperty = DependencyProperty.Register(
            "ImageView",
            typeof(IInputElement),
            typeof(FieldEditorToolbar),
            new UIPropertyMetadata(null));

        /// <summary>
        /// CLR wrapper over ImageViewProperty. The getter casts the stored value to
        /// ImageViewControl, while the setter stores whatever it is given.
        /// </summary>
        public ImageViewControl ImageView
        {
            get
            {
                return (ImageViewControl)GetValue(ImageViewProperty);
            }

            set
            {
                SetValue(ImageViewProperty, value);
            }
        }
        /// <summary>
        /// Hides the overflow drop-down that a WPF ToolBar template normally shows. If the template
        /// has no OverflowGrid part, the toolbar is left unchanged.
        /// </summary>
        private void RemoveOverflowButton(object sender, RoutedEventArgs e)
        {
            // The sender must be a ToolBar, otherwise this cast throws.
            var toolbar = (ToolBar)sender;
            // FindName searches only the applied template. The "as" cast yields null when the part
            // is missing or is not a FrameworkElement.
            var overflowGrid = toolbar.Template.FindName("OverflowGrid", toolbar) as FrameworkElement;
            if (null != overflowGrid)
            {
                overflowGrid.Visibility = Visibility.Collapsed;
            }
        }
    }
}
