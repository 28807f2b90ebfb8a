/*
 * Code-behind for a single-field validation rule. It passes mouse-wheel scrolling over the list on
 * to the controls around it, and it tells the rule to refresh its command states when the method
 * selection changes.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.ProjectTree;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    /// <summary>
    /// Interaction logic for ValRuleSingleView.xaml
    /// </summary>
    public partial class
        ValRuleSingleView : UserControl
    {
        public
            ValRuleSingleView()
        {
            InitializeComponent();
        }

        private void
            ListViewPreviewMouseWheel(object sender, MouseWheelEventArgs e)
        {
            e.Handled = true;
            // A fresh bubbling MouseWheel event is raised from ValMethodList, so it travels up to
            // its ancestors rather than being consumed by the list's own scrolling.
            var eventArg = new MouseWheelEventArgs(e.MouseDevice, e.Timestamp, e.Delta)
            {
                RoutedEvent = MouseWheelEvent
            };
            ValMethodList.RaiseEvent(eventArg);
        }

        private void
            ValMethodListSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            ISingleFieldValRule rule = (ISingleFieldValRule)DataContext;
            if (DataContext != null)
            {
                rule.UpdateCommandEnablement();
            }
        }
    }
}
