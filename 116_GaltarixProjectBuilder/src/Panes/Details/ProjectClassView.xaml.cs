using System.Windows.Controls;
using System.Windows.Navigation;
using Galtarix.ProjectBuilder.Core;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.ViewModels.Project;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    /// <summary>
    /// Interaction logic for ProjectClassView.xaml
    /// </summary>
    public partial class ProjectClassView : UserControl
    {
        public ProjectClassView()
        {
            InitializeComponent();

            // Passing true delivers DragDelta even when an earlier handler has already marked it
            // handled.
            this.ClassGrid.AddHandler(System.Windows.Controls.Primitives.Thumb.DragDeltaEvent, new System.Windows.Controls.Primitives.DragDeltaEventHandler(Thumb_DragDelta), true);
        }

        // Prevent column width from dropping below the minimum
        private void Thumb_DragDelta(object sender, System.Windows.Controls.Primitives.DragDeltaEventArgs e)
        {
            System.Windows.Controls.Primitives.Thumb thumb = e.OriginalSource as System.Windows.Controls.Primitives.Thumb;

            if (thumb != null)
            {
                GridViewColumnHeader header = thumb.TemplatedParent as GridViewColumnHeader;
                if (header != null)
                {
                    if (header.Column.ActualWidth < 20)
                    {
                        // Example: a drag that leaves ActualWidth at 12 sets Width back to 20.
                        header.Column.Width = 20;
                    }
                }
            }
        }

        private void Hyperlink_RequestNavigate(object sender, RequestNavigateEventArgs e)
        {
            string name = e.Uri.OriginalString.Replace("pb://class/", string.Empty);
            // The cast throws if DataContext is not a Project.
            INode node = ((Project)(this.DataContext)).GetDocumentClass(name);

            if (node != null)
            {
                IProjectTreeSelection selection = ServiceLocator.GetService<IProjectTreeSelection>();
                if (selection != null)
                {
                    selection.Select(node, false);
                }
            }
        }
    }
}
