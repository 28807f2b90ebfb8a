/*
 * Code-behind for a grid of extraction result fields. It opens and closes a Windows Forms
 * table-view dialog when the view model raises its events, and it shows the confidence column only
 * while a document is selected. On each DataContext change, the handlers for field-list resets and
 * the show and close events are moved from the old view model to the new one. A single dialog
 * instance is kept in a field: it is created on the first show, reused by later shows, and dropped
 * either when the user closes it or when the view model asks to close it. Double-clicking a
 * field's type image calls the view model's ShowTableViewCommand with that field's document field.
 */
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.ExtractionResults;
using Galtarix.ProjectBuilder.ExtensionMethods;
using Galtarix.ProjectExtension;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Form = System.Windows.Forms.Form;
using Galtarix.Locator;
using Galtarix.OEM;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.Classes;

namespace Galtarix.ProjectBuilder.Panes.ExtractionResults
{
    /// <summary>
    /// Interaction logic for ExtractionResultsControl.xaml
    /// </summary>
    public partial class ExtractionResultsControl : UserControl
    {
        /// <summary>
        /// Position used when the confidence column is captured and reinserted. It must match where
        /// that column sits in the declared column list.
        /// </summary>
        private const int CONFIDENCE_COLUMN_INDEX = 2;
        /// <summary>
        /// Keeps the confidence column while it is removed from the view, so the same column can be
        /// put back.
        /// </summary>
        private GridViewColumn _confidenceColumn;

        private Galtarix.ProjectExtension.dlgTableView _dlgTableView;

        public ExtractionResultsControl()
        {
            InitializeComponent();
        }

        private void FieldTypeImage_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Single clicks are ignored, and only a double click (ClickCount of 2 or more) acts.
            if (e.ClickCount < 2)
            {
                return;
            }

            var vm = (ExtractionResultsViewModel)DataContext;
            if (vm == null)
            {
                return;
            }

            // Nothing happens when no row is selected or when the selected field has no
            // CscXDocField.
            var field = (ExtractionResultField)ResultsGrid.SelectedItem;
            if (field?.CscXDocField != null)
            {
                vm.ShowTableViewCommand.Execute(field.CscXDocField);
            }
        }

        private void DlgTableView_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            // The handler is unhooked and the reference cleared so the next show creates a new
            // form. The view model is then told that the view closed.
            _dlgTableView.FormClosed -= DlgTableView_FormClosed;
            _dlgTableView = null;

            var vm = this.DataContext as ExtractionResultsViewModel;
            if (vm == null)
            {
                return;
            }

            vm.OnTableViewClosed();      
        }

        private void ResultsGrid_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            // The previous view model's handlers are detached so it stops calling into this
            // control once it is no longer the DataContext.
            var oldViewModel = e.OldValue as ExtractionResultsViewModel;
            if (oldViewModel != null)
            {
                oldViewModel.Fields.CollectionChanged -= Fields_CollectionChanged;
                oldViewModel.ShowTableViewEvent -= this.ShowTableView;
                oldViewModel.CloseTableViewEvent -= this.CloseTableView;
            }

            var extractionViewModel = this.DataContext as ExtractionResultsViewModel;
            if (extractionViewModel == null)
            {
                return;
            }
 
            // Handlers are removed from the previous view model and added to the current one on
            // every DataContext change.
            extractionViewModel.Fields.CollectionChanged += Fields_CollectionChanged;

            extractionViewModel.ShowTableViewEvent += this.ShowTableView;
            extractionViewModel.CloseTableViewEvent += this.CloseTableView;
        }

        private void ShowTableView(object sender, ShowTableViewEventArgs args)
        {
            var vm = this.DataContext as ExtractionResultsViewModel;
            if (vm == null)
            {
                return;
            }

            if (args.CscXDocField == null)
            {
                return;
            }

            // The form is created once and reused. It takes its RegRoot and RegSection from
            // modInfo and is owned by the application's main window.
            if (_dlgTableView == null)
            {
                _dlgTableView = new dlgTableView { RegRoot = modInfo.REG_ROOT, RegSection = modInfo.REG_SEC_SETTINGS };
                _dlgTableView.FormClosed += DlgTableView_FormClosed;
                Tools.SetOwner(_dlgTableView, System.Windows.Application.Current.MainWindow);
            }

            // The current project comes from the shared view model in the locator. Display runs on
            // every show, whether the form is new or reused.
            var sharedViewModel = ServiceLocator.GetService<ISharedViewModel>();

            _dlgTableView.Display(args.CscXDocField, sharedViewModel.CurrentProject.CscProject, vm.ExtractionClass, modMain.m_IOEM.MsgBoxTitle);
        }

        private void CloseTableView(object sender, System.EventArgs args)
        {
            if (_dlgTableView == null)
            {
                return;
            }

            // A visible form is hidden before it is disposed.
            if (_dlgTableView.Visible)
            {
                _dlgTableView.Hide();
            }

            // The handler is unhooked before the form is disposed, so FormClosed does not report
            // back; the reference is dropped here so a new form is created next time.
            _dlgTableView.FormClosed -= DlgTableView_FormClosed;
            _dlgTableView.Dispose();
            _dlgTableView = null;
        }

        private void Fields_CollectionChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs notifyCollectionChangedEventArgs)
        {
            // Only a Reset updates the column set. Adding, removing or moving single fields leaves
            // the columns as they are.
            if (notifyCollectionChangedEventArgs.Action != System.Collections.Specialized.NotifyCollectionChangedAction.Reset)
            {
                return;
            }
            
            var vm = DataContext as ExtractionResultsViewModel;
            if (vm == null)
            {
                return;
            }

            var gridView = ResultsGrid.View as GridView;
            if (gridView == null)
            {
                return;
            }

            // The column is read from index 2 on the first reset, while it is still in place, and
            // the cached reference is used after that. For example, columns A, B, Confidence, D
            // become A, B, D when no document is selected, and a later reset with a document
            // selected puts Confidence back at index 2.
            _confidenceColumn = _confidenceColumn ?? gridView.Columns[CONFIDENCE_COLUMN_INDEX];

            if (!vm.DocumentSelected)
            {
                gridView.Columns.Remove(_confidenceColumn);
            }
            else if (!gridView.Columns.Contains(_confidenceColumn))
            {
                gridView.Columns.Insert(CONFIDENCE_COLUMN_INDEX, _confidenceColumn);
            }
        }

        private void UIElement_OnPreviewMouseDown(object sender, MouseButtonEventArgs e)
        {
            // The preview event reaches this handler before the row's own handling does.
            var source = e.OriginalSource as DependencyObject;

            if(source == null)
            {
                return;
            }

            var item = source.TryFindParent<ListViewItem>();
            if (item == null)
            {
                return;
            }

            // Clicking an unselected row clears the list's selection and selects only that row.
            // Clicking an already selected row leaves a multi-selection as it is.
            if (!item.IsSelected)
            {
                var listView = source.TryFindParent<ListView>();
                if (listView != null)
                {
                    listView.SelectedIndex = -1;
                }

                item.IsSelected = true;
            }
        }
    }
}
