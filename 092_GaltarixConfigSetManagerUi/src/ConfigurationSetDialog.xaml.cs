/*
 * Shows a dialog where the user picks a configuration set in a DataGrid and edits that set's
 * grouped properties in a XamDataGrid. Each selection change rebinds the property grid to the
 * selected set's Groups and carries over the previous expansion tree and vertical scroll offset.
 * Only the first selection expands everything. Cell edits and reset buttons pass the property, its
 * category (if any) and its group to the view model. Closing without OK asks for confirmation
 * while the view model is dirty.
 */
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Threading;
using Infragistics.Windows.DataPresenter;
using Infragistics.Windows.DataPresenter.Events;
using Galtarix.ConfigSetManager.Properties;

namespace Galtarix.ConfigSetManager.Ui {
    /// <summary>
    /// Interaction logic for ConfigurationSetDialog.xaml
    /// </summary>
    public partial class ConfigurationSetDialog : Window {
        private readonly ConfigurationViewModel _vm;
        /// <summary>
        /// True from construction until the first SelectionChanged has run, so ExpandAll happens
        /// just once.
        /// </summary>
        private bool _initialSelection;

        public ConfigurationSetDialog(ConfigurationSetListManager configurationSetListManager, string activeConfigSet) {
            _initialSelection = true;
            InitializeComponent();

            _vm = new ConfigurationViewModel(configurationSetListManager, activeConfigSet);
            this.DataContext = _vm;

            // Once loaded, selects row 0 so the property grid gets filled; an empty list leaves
            // nothing selected.
            void WindowLoaded(object sender, RoutedEventArgs args) {
                SelectRowByIndex(ConfigSetList, 0);
            }

            this.Loaded += WindowLoaded;

            // Runs at SourceInitialized, the point at which the window's native handle exists.
            void SourceInitializedAction(object x, System.EventArgs y) {
                this.HideMinimizeAndMaximizeButtons();
            }

            this.SourceInitialized += SourceInitializedAction;
        }

        private void ConfigSetList_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e) {
            DatagridExtension.SetIsEditable(ConfigSetList, false);
        }

        public bool Modified { get => _vm.IsDirty; }

        private void OkButton_Click(object sender, RoutedEventArgs e) {
            this.DialogResult = true;
        }

        private void Delete_Click(object sender, RoutedEventArgs e) {
            // ItemCollection implements IEditableCollectionView; a pending edit or added row is
            // cancelled first because Refresh throws while an EditItem or AddNew transaction is
            // open.
            IEditableCollectionView itemsView = ConfigSetList.Items;
            if (itemsView != null) {
                if (itemsView.IsEditingItem) {
                    itemsView.CancelEdit();
                }

                if (itemsView.IsAddingNew) {
                    itemsView.CancelNew();
                }
            }

            ConfigSetList.Items.Refresh();
        }

        /// <summary>
        /// Builds one node per record holding its IsExpanded flag, recursing into viewable
        /// children; an empty level returns null, so leaf nodes carry null Children.
        /// </summary>
        private List<TreeNode<bool>> CreateExpandedStateTree(IEnumerable<Record> records) {
            List<TreeNode<bool>> retVal = new List<TreeNode<bool>>();

            foreach (var record in records) {
                var child = new TreeNode<bool>(record.IsExpanded);
                child.Children = CreateExpandedStateTree(record.ViewableChildRecords);
                retVal.Add(child);
            }

            return retVal.Count > 0 ? retVal : null;
        }

        /// <summary>
        /// Walks the saved tree and the new records in parallel by index, stopping at the shorter
        /// list: 3 saved nodes against 2 new records restore only the first two. Children are
        /// restored before their parent's own flag is set.
        /// </summary>
        private void RestoreExpansionState(List<TreeNode<bool>> state, IList<Record> records) {
            if (state == null) {
                return;
            }

            var maxCount = System.Math.Min(state.Count(), records.Count);
            for (var i = 0; i < maxCount; i++) {
                RestoreExpansionState(state[i].Children, records[i].ViewableChildRecords);
                records[i].IsExpanded = state[i].Item;
            }
        }

        private void ConfigSetList_SelectionChanged(object sender, SelectionChangedEventArgs e) {
            // Captured before DataSource is replaced, while the old records still exist.
            var expandedState = CreateExpandedStateTree(PropertyGrid.Records);
            // ScrollInfo can be null before the grid has been laid out; the offset then defaults
            // to 0.
            var verticalScroll = PropertyGrid.ScrollInfo == null ? 0 : PropertyGrid.ScrollInfo.VerticalOffset;
            // A null SelectedConfig leaves the grid with no data source.
            PropertyGrid.DataSource = _vm.SelectedConfig?.Groups;

            RestoreExpansionState(expandedState, PropertyGrid.Records);
            PropertyGrid.ScrollInfo?.ScrollOwner.ScrollToVerticalOffset(verticalScroll);

            if (_initialSelection) {
                PropertyGrid.Records.ExpandAll(true);
                _initialSelection = false;
            }
        }

        /// <summary>
        /// Expanding a top-level record also expands its direct children, one level deep only.
        /// </summary>
        void XamDataGrid_RecordExpanding(object sender, RecordExpandingEventArgs e) {
            if (e.Record.ParentRecord == null) {
                foreach (var child in e.Record.ViewableChildRecords) {
                    child.IsExpanded = true;
                }
            }
        }

        private void PropertyGrid_CellUpdating(object sender, CellUpdatingEventArgs e) {
            var record = e.Record.DataItem as ConfigSetProperty;
            // The value before the edit is kept as text, with null stored as an empty string.
            var val = e.Cell.Value == null ? string.Empty : e.Cell.Value.ToString();
            record.UndoValue = val;
        }

        private void PropertyGrid_CellUpdated(object sender, CellUpdatedEventArgs e) {
            var record = e.Record.DataItem as ConfigSetProperty;
            // A property's parent is either a category, with the group one level higher, or the
            // group itself; category stays null in the second case.
            var category = e.Record.ParentDataRecord.DataItem as ConfigSetObject;
            var group = category == null
                ? e.Record.ParentDataRecord.DataItem as ConfigSetGroup
                : e.Record.ParentDataRecord.ParentDataRecord.DataItem as ConfigSetGroup;
            _vm.PropertyUpdated(record, category, group);
        }

        private void PropertyGrid_OnLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e) {
            // Invoke blocks until the dispatcher has worked through queued operations with a
            // priority above Background, then runs the empty action.
            Application.Current.Dispatcher.Invoke(DispatcherPriority.Background, new System.Action(() => {
            }));
        }

        private void HelpExecuted(object sender, ExecutedRoutedEventArgs e) {
            _vm.HelpCommand.Execute(e.Parameter);
        }

        private static void SelectRowByIndex(DataGrid dataGrid, int rowIndex) {
            // Only full-row selection is handled; other selection units leave the grid untouched.
            if (!dataGrid.SelectionUnit.Equals(DataGridSelectionUnit.FullRow)) {
                return;
            }

            // Also rejects every index when the grid is empty, since Count - 1 is then -1.
            if (rowIndex < 0 || rowIndex > (dataGrid.Items.Count - 1)) {
                return;
            }

            var item = dataGrid.Items[rowIndex];

            //set the SelectedItem property
            dataGrid.SelectedItem = item;

            // With virtualisation the row may have no container yet; after ScrollIntoView the
            // lookup is tried once more and may still return null.
            if (!(dataGrid.ItemContainerGenerator.ContainerFromIndex(rowIndex) is DataGridRow rowContainer)) {
                //in case the row is not loaded (virtualisation) scroll it into view
                dataGrid.ScrollIntoView(item);
                rowContainer = dataGrid.ItemContainerGenerator.ContainerFromIndex(rowIndex) as DataGridRow;
            }

            // Focusing the first cell puts keyboard focus on the selected row.
            if (rowContainer != null) {
                var cell = GetCell(dataGrid, rowContainer, 0);
                cell?.Focus();
            }
        }


        /// <summary>
        /// Depth-first search that returns the first descendant of type T in visual-tree order, or
        /// null if none exists.
        /// </summary>
        private static T FindVisualChild<T>(DependencyObject obj) where T : DependencyObject {
            for (var i = 0; i < VisualTreeHelper.GetChildrenCount(obj); i++) {
                var child = VisualTreeHelper.GetChild(obj, i);
                if (child is T tChild) {
                    return tChild;
                }

                var childOfChild = FindVisualChild<T>(child);
                if (childOfChild != null) {
                    return childOfChild;
                }
            }

            return null;
        }

        /// <summary>
        /// Returns null when the row is null or has no cells presenter even after ApplyTemplate. A
        /// cell missing because of column virtualisation is scrolled into view and looked up again.
        /// </summary>
        public static DataGridCell GetCell(DataGrid dataGrid, DataGridRow rowContainer, int column) {
            if (rowContainer != null) {
                var presenter = FindVisualChild<DataGridCellsPresenter>(rowContainer);
                if (presenter == null) {
                    rowContainer.ApplyTemplate();
                    presenter = FindVisualChild<DataGridCellsPresenter>(rowContainer);
                }

                if (presenter != null) {
                    var cell = presenter.ItemContainerGenerator.ContainerFromIndex(column) as DataGridCell;
                    if (cell == null) {
                        dataGrid.ScrollIntoView(rowContainer.Item, dataGrid.Columns[column]);
                        cell = presenter.ItemContainerGenerator.ContainerFromIndex(column) as DataGridCell;
                    }

                    return cell;
                }
            }

            return null;
        }

        /// <summary>
        /// Toggles expansion of the first selected record only; with nothing selected it does
        /// nothing.
        /// </summary>
        private void PropertyGrid_OnMouseDoubleClick(object sender, MouseButtonEventArgs e) {
            var records = PropertyGrid.SelectedItems.Records;
            if (records.Count == 0) {
                return;
            }

            records[0].IsExpanded = !records[0].IsExpanded;
        }

        private void Window_Closing(object sender, CancelEventArgs e) {
            // DialogResult is true only after OK, so only other ways of closing reach the prompt.
            if (DialogResult != true) {
                var viewModel = (ConfigurationViewModel)DataContext;
                if (viewModel == null) {
                    return;
                }

                if (viewModel.IsDirty) {
                    // The default button is Cancel; only Yes lets the window close, while No and
                    // Cancel both keep it open.
                    e.Cancel = MessageBox.Show(this, string.Format(Resources_lng.ReallyCancelQuestion, Title), Title, MessageBoxButton.YesNoCancel, MessageBoxImage.Question, MessageBoxResult.Cancel) != MessageBoxResult.Yes;
                }
            }
        }

        private void ButtonBase_OnClick(object sender, RoutedEventArgs e) {
            var button = (Button)sender;
            // The button's Tag holds the data record of its row; the category and group are
            // resolved the same way as after a cell update.
            var record = (DataRecord)button.Tag;
            var recordDataItem = (ConfigSetProperty)record.DataItem;
            var category = record.ParentDataRecord.DataItem as ConfigSetObject;
            var group = category == null
                ? record.ParentDataRecord.DataItem as ConfigSetGroup
                : record.ParentDataRecord.ParentDataRecord.DataItem as ConfigSetGroup;
            _vm.PropertyReset(recordDataItem, category, group);
        }
    }
}
