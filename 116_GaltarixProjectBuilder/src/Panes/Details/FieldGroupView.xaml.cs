using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    /// <summary>
    /// Interaction logic for FieldGroupView.xaml
    /// </summary>
    public partial class FieldGroupView : UserControl
    {
        List<IMultiSelectable> _nodes;                    // the 'unfiltered' list of selected nodes

		//- CTOR ----------------------------------------------------------------------------------------------------------
        public FieldGroupView()
        {
            InitializeComponent();
        }

        //------------------------------------------------------------------------------------------------------------------
        // Refresh the MultiSelectionViewModel for the given properties and owner objects.
		//------------------------------------------------------------------------------------------------------------------
		public void RefreshMultiselection(IList<string> onlyThesePropertyNames = null, IList<object> forOnlyTheseOwnerObjects = null)
        {
            // Does nothing until Show has set a MultiSelectionViewModel as DataContext.
            MultiSelectionViewModel vm = multiSelection.DataContext as MultiSelectionViewModel;
            if (vm != null)
            {
                vm.Refresh(onlyThesePropertyNames, forOnlyTheseOwnerObjects);
            }
        }

		//------------------------------------------------------------------------------------------------------------------
        public void Update(List<INode> nodes)
        {
            // Only Content is cleared; DataContext keeps the previous view model so the next Show
            // can test it for reuse and avoid rebuilding it.
            multiSelection.Content = null;
            // The cast throws if any node does not implement IMultiSelectable.
            _nodes = nodes.ConvertAll(n => (IMultiSelectable)n);
        }

		//------------------------------------------------------------------------------------------------------------------
        public void Show(List<IMultiSelectable> nodes)
        {
            // Reuse the MultiSelectionViewModel if possible; this avoids flicker while the nodes and custom field 
            // definitions are processing.
            if (nodes.Count > 0 && 
                multiSelection.DataContext is MultiSelectionViewModel && 
                (multiSelection.DataContext as MultiSelectionViewModel).IsCompatibleWith(nodes[0]))
            {
                var vm = multiSelection.DataContext as MultiSelectionViewModel;

                // What nodes are newly selected?
                List<IMultiSelectable> newNodes = nodes.Except(vm.Nodes).ToList();

                // What nodes are no longer selected?
                List<IMultiSelectable> nodesToRemove = vm.Nodes.Except(nodes).ToList();

                vm.Remove(nodesToRemove);
                vm.Append(newNodes);
                vm.SelectAll();

                // Compute the values and content that display for each custom field.
                vm.Refresh();

                // The header for all of our custom fields is "Fields", so use the fields icon.
                vm.ListTypeIcon = "pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeFields.png";

                // Update may have nulled Content while the reused view model stayed in
                // DataContext, so put it back on screen.
                if (multiSelection.Content != vm) multiSelection.Content = vm;
            }
            else
            {
                // Create a new MultiSelectionViewModel for the custom fields we're showing.
                var vm = new MultiSelectionViewModel(nodes);
				vm.ListTypeIcon = "pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeFields.png";

                vm.SelectAll();
                // DataContext is what Show and RefreshMultiselection read back; Content is what
                // displays.
                multiSelection.DataContext = vm;
                multiSelection.Content = vm;
            }
        }

		//------------------------------------------------------------------------------------------------------------------
        /// <summary>
        /// Reevaluate all custom fields in this view.  For internal use only, this method is called by FieldGroupView.xaml.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Button_Click(object sender, RoutedEventArgs e)
        {
            // Keep the prior wait state so that, if a caller already showed the wait cursor, it is
            // restored instead of switched off.
            bool oldMouseWaiting = ServiceLocator.GetService<IMainView>().GetMouseWaiting();
            try 
            {
                ServiceLocator.GetService<IMainView>().SetMouseWaiting(true);

                // Show is given the same list it was last given, so a compatible view model gains
                // and loses no nodes and is only refreshed.
                Show(_nodes);
            }
            finally 
            {
                // Runs even if Show throws, so the cursor never stays stuck in the wait state.
                ServiceLocator.GetService<IMainView>().SetMouseWaiting(oldMouseWaiting);
            }
        }
	}
}
