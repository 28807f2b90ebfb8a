/*
 * Shows the selected project tree nodes as a multi-selection list and reuses the existing
 * MultiSelectionViewModel when it can. Update resets the bindings, clears the shown content and
 * stores the nodes. Nothing is listed until the button handler passes those stored nodes to Show.
 * Show either patches the current view model's node set or builds a new one. RefreshMultiselection
 * asks that view model to refresh, or rebinds the whole control when there is none.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Core.ProjectTree;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder.Panes.Details
{
   /// <summary>
   /// Interaction logic for ClassesView.xaml
   /// </summary>
   public partial class ClassesView : UserControl
   {
      /// <summary>
      /// Nodes from the last Update call; Button_Click hands them to Show, so Update needs to have
      /// run before the button is pressed.
      /// </summary>
      private List<IMultiSelectable> _nodes;

      public ClassesView()
      {
         InitializeComponent();
      }

      public void RefreshMultiselection(IList<string> onlyThesePropertyNames = null, IList<object> forOnlyTheseOwnerObjects = null)
      {
         MultiSelectionViewModel model = multiSelection.DataContext as MultiSelectionViewModel;
         if (model != null)
         {
            model.Refresh(onlyThesePropertyNames, forOnlyTheseOwnerObjects);
         }
         else
         {
            object o = DataContext;
            // Setting DataContext to null and back makes WPF raise the change and re-evaluate
            // every binding, which assigning the same object again would not do.
            DataContext = null;
            DataContext = o;
         }
      }

      public void Update(List<INode> nodes)
      {
         object o = DataContext;
         DataContext = null;
         DataContext = o;

         multiSelection.Content = null;

         // Each node is cast, so a node that is not an IMultiSelectable makes ConvertAll throw
         // InvalidCastException.
         _nodes = nodes.ConvertAll(n => (IMultiSelectable) n);
      }

      public void Show(List<IMultiSelectable> nodes)
      {
         if (nodes.Count > 0 && multiSelection.DataContext is MultiSelectionViewModel && 
            ((MultiSelectionViewModel)multiSelection.DataContext).IsCompatibleWith(nodes[0]))
         {
            var selectionVm = multiSelection.DataContext as MultiSelectionViewModel;
            // The two sets are compared with default equality: shown {A, B} and new {B, C} give C
            // to add and A to remove, so B keeps its existing entry.
            List<IMultiSelectable> nodesToBeAdded = nodes.Except(selectionVm.Nodes).ToList();
            List<IMultiSelectable> nodesToBeRemoved = selectionVm.Nodes.Except(nodes).ToList();

            selectionVm.Remove(nodesToBeRemoved);
            selectionVm.Append(nodesToBeAdded);
            selectionVm.SelectAll();
            selectionVm.Refresh(null, null);
            selectionVm.ListTypeIcon = "pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeClasses.png";

            if (multiSelection.Content != selectionVm)
               multiSelection.Content = selectionVm;
         }
         else
         {
            // An empty list, a missing view model or an incompatible first node gets a fresh view
            // model instead of a patched one.
            MultiSelectionViewModel vm = new MultiSelectionViewModel(nodes);
            vm.ListTypeIcon = "pack://application:,,,/Galtarix.ProjectBuilder;component/Images/ProjectTree/ProjectTreeClasses.png";
            vm.SelectAll();
            multiSelection.DataContext = vm;
            multiSelection.Content = vm;
         }
      }

      private void Button_Click(object sender, RoutedEventArgs e)
      {
         var mainView = ServiceLocator.GetService<IMainView>();
         // The previous wait state is saved and restored in finally, so an outer wait cursor
         // survives even if Show throws.
         var waiting = mainView.GetMouseWaiting();
         try
         {
            // Mark the form with the mouse waiting
            mainView.SetMouseWaiting(true);
            Show(_nodes);
         }
         finally
         {
            mainView.SetMouseWaiting(waiting);
         }
      }
   }
}
