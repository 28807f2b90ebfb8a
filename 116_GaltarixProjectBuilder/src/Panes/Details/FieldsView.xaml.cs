/*
 * Shows the selected tree nodes as one multi-selection grid of fields, created only on demand.
 * Update stores the nodes and clears the shown content, and nothing is displayed again until the
 * button handler calls Show with that stored list. Show keeps the MultiSelectionViewModel already
 * in multiSelection.DataContext when it accepts the first node and syncs its node set by
 * difference; otherwise it builds a fresh view model. Update must run before the button is
 * clicked, since Show reads _nodes.
 */
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose;
using Galtarix.Shared.WPF.Classes;
using Galtarix.ProjectBuilder.Core.Services;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    /// <summary>
    /// Interface logic for FieldsView
    /// </summary>
    public partial class
        FieldsView
    {
        private List<IMultiSelectable> _nodes;

        public
            FieldsView()
        {
            InitializeComponent();
        }

        public void RefreshMultiselection(IList<string> onlyThesePropertyNames = null,
            IList<object> forOnlyTheseOwnerObjects = null)
        {
            if (multiSelection.DataContext is MultiSelectionViewModel)
            {
                ((MultiSelectionViewModel)multiSelection.DataContext).Refresh(onlyThesePropertyNames,
                    forOnlyTheseOwnerObjects);
            }
        }

        public void Update(List<INode> nodes)
        {
            multiSelection.Content = null;
            // Each node is cast, so a node that does not implement IMultiSelectable throws here
            // rather than later in Show.
            _nodes = nodes.ConvertAll(
                n => (IMultiSelectable)n);
        }

        public void Show(List<IMultiSelectable> nodes)
        {
            // An empty list, or a first node the current view model rejects, goes to the else
            // branch, which replaces the view model entirely.
            if (nodes.Count > 0 && multiSelection.DataContext is MultiSelectionViewModel &&
                ((MultiSelectionViewModel)multiSelection.DataContext).IsCompatibleWith((nodes[0])))
            {
                MultiSelectionViewModel viewModel = multiSelection.DataContext as MultiSelectionViewModel;
                // Example: the view model holds {A, B} and the new nodes are {B, C}. Then
                // notPresence is {C} and notPresenceInOldNodes is {A}, so A is removed and C
                // appended, leaving {B, C} while B's entry is kept.
                var notPresence = nodes.Except(viewModel.Nodes).ToList();
                var notPresenceInOldNodes = viewModel.Nodes.Except(nodes).ToList();
                viewModel.Remove(notPresenceInOldNodes);
                viewModel.Append(notPresence);
                viewModel.SelectAll();
                viewModel.Refresh();
                viewModel.ListTypeIcon = "pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeFields.png";
                if (multiSelection.Content != viewModel)
                {
                    multiSelection.Content = viewModel;
                }
            }
            else
            {
                MultiSelectionViewModel viewModel = new MultiSelectionViewModel(nodes);
                viewModel.ListTypeIcon = "pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeFields.png";
                viewModel.SelectAll();
                multiSelection.DataContext = viewModel;
                multiSelection.Content = viewModel;
            }
        }

        private void Button_Click(object sender, RoutedEventArgs e)
        {
            // The earlier wait state is captured so the finally block restores it even if Show
            // throws.
            bool waiting = ServiceLocator.GetService<IMainView>().GetMouseWaiting();
            try
            {
                ServiceLocator.GetService<IMainView>().SetMouseWaiting(true);
                Show(_nodes);
            }
            finally
            {
                ServiceLocator.GetService<IMainView>().SetMouseWaiting(waiting);
            }
        }
    }
}
