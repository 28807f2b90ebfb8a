/*
 * Extends a WPF ListView to show documents in a GridView whose columns are rebuilt from a bindable
 * collection of column definitions, and whose header clicks run a bindable command. Selection is
 * coordinated by two flags: a bulk selection from code suppresses the list's own selection
 * handling, while selection handling in turn blocks re-entrant bulk selection. Each row container
 * is a custom item that defers selection changes on already-selected rows until mouse-up, lets
 * clicks inside inner buttons, text boxes and check boxes select only that row, and sends a
 * messenger message on double-click. A template selector returns one fixed cell template per
 * column and carries the path that header clicks pass to the command.
 */
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using System.Collections.ObjectModel;

using Galtarix.Transformation;

using System;
using System.Collections.Specialized;
using System.Timers;
using System.Collections;
using System.Collections.Generic;
using Galtarix.Shared.WPF;

using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
using System.Windows.Media.Animation;

using ColumnDefinition = Galtarix.Transformation.ColumnDefinition;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
    /// <summary>
    /// Rebuilds its GridView's columns whenever ColumnDefinitions is replaced or its contents
    /// change.
    /// </summary>
    public class DocumentsListView : ListView
    {
        /// <summary>
        /// Receives the path held by the clicked column's CellTemplateSelector as its command
        /// parameter.
        /// </summary>
        public static readonly DependencyProperty HeaderClickCommandProperty = DependencyProperty.Register("HeaderClickCommand", typeof(ICommand), typeof(DocumentsListView), new UIPropertyMetadata(null));
        /// <summary>
        /// Smallest column width in pixels that the column resize handling allows.
        /// </summary>
        private const double MIN_WIDTH = 15;

        /// <summary>
        /// Changing this value calls ColumnDefinitionsChanged, which also moves the
        /// CollectionChanged subscription from the old collection to the new one.
        /// </summary>
        public static readonly DependencyProperty ColumnDefinitionsProperty = DependencyProperty.Register("ColumnDefinitions", typeof(ObservableCollection<ColumnDefinition>), typeof(DocumentsListView), new UIPropertyMetadata(null, ColumnDefinitionsChanged));
        /// <summary>
        /// True while BulkSetSelectedItems runs, so that OnSelectionChanged ignores the selection
        /// changes it makes.
        /// </summary>
        private bool _isInBulkUpdate;
        /// <summary>
        /// True while OnSelectionChanged runs, so that a BulkSetSelectedItems call made during
        /// selection handling returns without doing anything.
        /// </summary>
        private bool _isSelectionChanging;

        /// <summary>
        /// Every generated row is a DocumentsListViewItem, which holds the custom mouse selection
        /// rules.
        /// </summary>
        protected override DependencyObject GetContainerForItemOverride()
        {
            return new DocumentsListViewItem();
        }

        public ObservableCollection<ColumnDefinition> ColumnDefinitions
        {
            get { return (ObservableCollection<ColumnDefinition>) GetValue(ColumnDefinitionsProperty); }
            set { SetValue(ColumnDefinitionsProperty, value); }
        }

        public DocumentsListView()
        {
            // Column header clicks bubble up as ButtonBase.Click events and are caught here.
            AddHandler(ButtonBase.ClickEvent, new RoutedEventHandler(GridViewColumnHeaderClickedHandler));
            // Registered with handledEventsToo set to true, so it runs even after an inner handler
            // has marked the drag handled.
            AddHandler(Thumb.DragDeltaEvent, new DragDeltaEventHandler(Thumb_DragDelta), true);

            AddHandler(PreviewKeyDownEvent, new KeyEventHandler(OnKeyDown));
            // Registered without handledEventsToo, so this only runs for mouse-up events that
            // nothing has marked handled.
            AddHandler(MouseUpEvent, new MouseButtonEventHandler(OnMouseUp));
        }

        private void OnKeyDown(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// Selects the given documents in one call while OnSelectionChanged is muted, then scrolls
        /// toward the selected document with the highest index.
        /// </summary>
        public void BulkSetSelectedItems(IList documentsToSelect)
        {
            if (_isSelectionChanging)
            {
                return;
            }

            _isInBulkUpdate = true;

            try
            {
                var documentsToSelectFinal = documentsToSelect;

                // Filtering only happens when more documents are requested than the list holds; a
                // request that is the same size or smaller is passed on unchanged.
                if (documentsToSelect.Count > Items.Count)
                {
                    documentsToSelectFinal = documentsToSelect.Cast<object>().Where(doc => Items.Contains(doc)).ToList();
                }

                // SetSelectedItems is the ListBox method that replaces the whole selection in one
                // operation.
                SetSelectedItems(documentsToSelectFinal);

                // Scroll to the last selected item.
                if (documentsToSelectFinal.Count > 0 && VisualTreeHelper.GetChildrenCount(this) > 0)
                {
                    // Takes the first visual child of the list and then that child's first child,
                    // and only scrolls if the latter is a ScrollViewer.
                    var border = VisualTreeHelper.GetChild(this, 0);

                    if (VisualTreeHelper.GetChild(border, 0) is ScrollViewer scrollViewer)
                    {
                        var verticalOffset = 0.0;

                        // Collects the highest item index among the selected documents; a document
                        // missing from Items gives -1 and leaves the value at 0 or above.
                        foreach (var item in documentsToSelectFinal)
                        {
                            verticalOffset = Math.Max(Items.IndexOf(item), verticalOffset);
                        }

                        // The offset is counted in item positions: with a highest index of 50 and
                        // a viewport height of 20, it scrolls to 30, putting index 50 at the lower
                        // edge of the view.
                        scrollViewer.ScrollToVerticalOffset(verticalOffset - scrollViewer.ViewportHeight);
                    }
                }
            }
            finally
            {
                _isInBulkUpdate = false;
            }
        }

        protected override void OnItemsSourceChanged(IEnumerable oldValue, IEnumerable newValue)
        {
            base.OnItemsSourceChanged(oldValue, newValue);
            // Any selection left over from the previous source is dropped once the new source is
            // in place.
            SelectedItems.Clear();
        }

        /// <summary>
        /// Raises the normal selection handling, then focuses the container of the last newly added
        /// item and brings that item into view.
        /// </summary>
        protected override void OnSelectionChanged(SelectionChangedEventArgs e)
        {
            // During a bulk update even the base handling is skipped, so selection changes made by
            // BulkSetSelectedItems do not pass through base.OnSelectionChanged.
            if (_isInBulkUpdate)
            {
                return;
            }

            _isSelectionChanging = true;

            try
            {
                base.OnSelectionChanged(e);

                // With several items added at once, only the last one in AddedItems gets focus and
                // is scrolled to.
                if (e.AddedItems.Count > 0)
                {
                    var item = e.AddedItems[e.AddedItems.Count - 1];
                    var listBoxItem = (ListBoxItem)ItemContainerGenerator.ContainerFromItem(item);

                    // ContainerFromItem gives null when no container has been generated for the
                    // item, and then nothing is focused.
                    if (listBoxItem != null && !listBoxItem.IsFocused)
                    {
                        listBoxItem.Focus();
                        ScrollIntoView(item);
                    }
                }
            }
            finally
            {
                _isSelectionChanging = false;
            }
        }

        /// <summary>
        /// Moves keyboard focus to the list after a mouse-up, unless the list or one of its
        /// generated rows already has focus.
        /// </summary>
        private void OnMouseUp(object sender, MouseButtonEventArgs e)
        {
            if (IsFocused)
            {
                return;
            }

            // Workaround: For some reason the 'ListBoxItem' is not set to focused. This handles that.
            for (var i = 0; i < Items.Count; i++)
            {
                var item = Items[i];
                var listBoxItem = (ListBoxItem)ItemContainerGenerator.ContainerFromItem(item);

                if (listBoxItem != null && listBoxItem.IsFocused)
                {
                    return;
                }
            }

            // Reached only when neither the list nor any generated row container has focus.
            Focus();
        }

        public ICommand HeaderClickCommand
        {
            get { return (ICommand) GetValue(HeaderClickCommandProperty); }
            set { SetValue(HeaderClickCommandProperty, value); }
        }

        /// <summary>
        /// Runs HeaderClickCommand with the path stored in the clicked column's
        /// CellTemplateSelector and shows a wait cursor while it runs.
        /// </summary>
        private void GridViewColumnHeaderClickedHandler(object sender, RoutedEventArgs e)
        {
            // Other buttons inside the list also raise Click, so only clicks coming from a column
            // header are handled.
            if(!(e.OriginalSource is GridViewColumnHeader)) return;

            var column = (e.OriginalSource as GridViewColumnHeader).Column;
            if(column == null) return;

            // Columns whose cells do not come from a CellTemplateSelector have no path to send and
            // are ignored.
            if (!(column.CellTemplateSelector is CellTemplateSelector)) return;

            var bindingPath = (column.CellTemplateSelector as CellTemplateSelector).BindingPath;
            if (HeaderClickCommand != null)
            {
                try
                {
                    // The finally block puts the cursor back even if the command throws.
                    Mouse.OverrideCursor = Cursors.Wait;
                    HeaderClickCommand.Execute(bindingPath);
                }
                finally
                {
                    Mouse.OverrideCursor = null;
                }
            }
        }

        /// <summary>
        /// Keeps a column from being dragged narrower than MIN_WIDTH by resetting its width once it
        /// drops below that.
        /// </summary>
        void Thumb_DragDelta(object sender, DragDeltaEventArgs e)
        {
            var thumb = e.OriginalSource as Thumb;
            // Only a thumb templated inside a GridViewColumnHeader is a column gripper; other
            // thumbs give null here and are ignored.
            var header = thumb.TemplatedParent as GridViewColumnHeader;

            if (header == null)
            {
                return;
            }

            if (header.Column.ActualWidth < MIN_WIDTH)
            {
                header.Column.Width = MIN_WIDTH;
            }
        }

        /// <summary>
        /// Clears the GridView's columns and rebuilds one GridViewColumn per definition, and
        /// nothing happens unless the list's View is a GridView at the time of the call.
        /// </summary>
        static void ColumnDefinitionsChanged(DependencyObject dpo, DependencyPropertyChangedEventArgs a)
        {
            var listView = dpo as DocumentsListView;

            if (listView == null) return;

            if (!(listView.View is GridView)) return;

            var gridView = (GridView) listView.View;

            // ColumnsOnCollectionChanged passes the same collection as old and new value, so the
            // subscription is only moved when the property itself is replaced.
            if (a.OldValue != a.NewValue)
            {
                //Unhook event handler
                if (a.OldValue is ObservableCollection<ColumnDefinition>)
                {
                    var oldColumns = a.OldValue as ObservableCollection<ColumnDefinition>;
                    oldColumns.CollectionChanged -= listView.ColumnsOnCollectionChanged;
                }

                //Hook event handler
                if (a.NewValue is ObservableCollection<ColumnDefinition>)
                {
                    var newColumns = a.NewValue as ObservableCollection<ColumnDefinition>;
                    newColumns.CollectionChanged += listView.ColumnsOnCollectionChanged;
                }
            }

            // Setting the property to null removes every column.
            if (a.NewValue == null)
            {
                (listView.View as GridView).Columns.Clear();
                return;
            }

            var columnDefinitions = a.NewValue as ObservableCollection<ColumnDefinition>;

            if (columnDefinitions == null) return;

            // Every call rebuilds all columns from scratch, so adding one definition recreates
            // every existing column as well.
            gridView.Columns.Clear();

            foreach (var item in columnDefinitions)
            {
                var horizontalAlignment = System.Windows.HorizontalAlignment.Left;
                DataTemplate dataTemplate;
                // With no template key, the cell template is built in code: a stretched Grid
                // holding a centred TextBlock.
                if (string.IsNullOrEmpty(item.Template))
                {
                    var gridFactory = new FrameworkElementFactory(typeof(Grid));
                    gridFactory.SetValue(VerticalAlignmentProperty, VerticalAlignment.Stretch);
                    gridFactory.SetValue(HorizontalAlignmentProperty, System.Windows.HorizontalAlignment.Stretch);

                    var elementFactory = new FrameworkElementFactory(typeof (TextBlock));
                    // The TextBlock's DataContext is bound to the definition's DataContext path,
                    // and the Text binding below is resolved relative to that context.
                    elementFactory.SetValue(DataContextProperty, new Binding(item.DataContext));
                    elementFactory.SetValue(VerticalAlignmentProperty, VerticalAlignment.Center);
                    elementFactory.SetValue(HorizontalAlignmentProperty, System.Windows.HorizontalAlignment.Stretch);

                    switch (item.Alignment)
                    {
                        case ColumnDefinition.ColumnAlignment.Right:
                            elementFactory.SetValue(TextBlock.TextAlignmentProperty, TextAlignment.Right);
                            horizontalAlignment = System.Windows.HorizontalAlignment.Right;
                            break;
                        case ColumnDefinition.ColumnAlignment.Center:
                            elementFactory.SetValue(TextBlock.TextAlignmentProperty, TextAlignment.Center);
                            horizontalAlignment = System.Windows.HorizontalAlignment.Center;
                            break;
                        case ColumnDefinition.ColumnAlignment.Justify:
                            elementFactory.SetValue(TextBlock.TextAlignmentProperty, TextAlignment.Justify);
                            horizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                            break;
                        case ColumnDefinition.ColumnAlignment.Left:
                        case ColumnDefinition.ColumnAlignment.Default:
                            elementFactory.SetValue(TextBlock.TextAlignmentProperty, TextAlignment.Left);
                            horizontalAlignment = System.Windows.HorizontalAlignment.Left;
                            break;
                    }

                    // Right, Center and Justify set the matching text alignment, Justify stretches
                    // the cell, and Left and Default align left; any other value keeps the Left
                    // preset above.
                    elementFactory.SetBinding(TextBlock.TextProperty, new Binding(item.BindingPath));

                    gridFactory.AppendChild(elementFactory);

                    dataTemplate = new DataTemplate
                    {
                        VisualTree = gridFactory
                    };
                }
                else
                {
                    // A named template gets the same horizontal alignment mapping but no text
                    // alignment, since the template defines its own content.
                    switch (item.Alignment)
                    {
                        case ColumnDefinition.ColumnAlignment.Right:
                            horizontalAlignment = System.Windows.HorizontalAlignment.Right;
                            break;
                        case ColumnDefinition.ColumnAlignment.Center:
                            horizontalAlignment = System.Windows.HorizontalAlignment.Center;
                            break;
                        case ColumnDefinition.ColumnAlignment.Justify:
                            horizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                            break;
                        case ColumnDefinition.ColumnAlignment.Left:
                        case ColumnDefinition.ColumnAlignment.Default:
                            horizontalAlignment = System.Windows.HorizontalAlignment.Left;
                            break;
                    }
                    // Looks the template up as a resource by key; a missing key or a resource that
                    // is not a DataTemplate leaves the column with a null template.
                    dataTemplate = listView.TryFindResource(item.Template) as DataTemplate;
                }

                DataTemplate headerDataTemplate;
                // The default header template shows the Header value in a TextBlock with 5-pixel
                // side margins.
                if (string.IsNullOrEmpty(item.HeaderTemplate))
                {
                    var gridFactory = new FrameworkElementFactory(typeof(Grid));

                    var elementFactory = new FrameworkElementFactory(typeof(TextBlock));
                    // The header object is set as the DataContext value itself, so the "." binding
                    // shows that object directly.
                    elementFactory.SetValue(DataContextProperty, item.Header);
                    elementFactory.SetValue(MarginProperty, new Thickness(5, 0, 5, 0));
                    elementFactory.SetValue(HorizontalAlignmentProperty, System.Windows.HorizontalAlignment.Stretch);

                    elementFactory.SetBinding(TextBlock.TextProperty, new Binding("."));

                    // A tooltip description is only applied when a tooltip title is also present.
                    if (!string.IsNullOrEmpty(item.ToolTipTitle))
                    {
                        elementFactory.SetValue(Galtarix.Transformation.UI.Behavior.ToolTip.TitleProperty, item.ToolTipTitle);

                        if (!string.IsNullOrEmpty(item.ToolTipDescription))
                        {
                            elementFactory.SetValue(Galtarix.Transformation.UI.Behavior.ToolTip.DescriptionProperty, item.ToolTipDescription);
                        }
                    }

                    gridFactory.AppendChild(elementFactory);

                    headerDataTemplate = new DataTemplate
                    {
                        VisualTree = gridFactory
                    };

                }
                else
                {
                    headerDataTemplate = listView.TryFindResource(item.HeaderTemplate) as DataTemplate;
                }

                // The selector receives the definition's DataContext string, and that string is
                // what header clicks pass to HeaderClickCommand.
                var gridViewColumn = new GridViewColumn
                {
                    Header = item.Header,
                    HeaderTemplate = headerDataTemplate,
                    CellTemplateSelector =
                        new CellTemplateSelector(dataTemplate,
                            item.DataContext)
                        {
                            Alignment = horizontalAlignment
                        }
                };

                // A width of 0 leaves the column's Width at its GridViewColumn default.
                if (item.Width != 0)
                {
                    gridViewColumn.Width = item.Width;
                }

                gridView.Columns.Add(gridViewColumn);
            }
        }

        private void ColumnsOnCollectionChanged(object sender, NotifyCollectionChangedEventArgs notifyCollectionChangedEventArgs)
        {
            // Any add, remove, move or replace inside the collection triggers a full rebuild of
            // the columns.
            ColumnDefinitionsChanged(this, new DependencyPropertyChangedEventArgs(ColumnDefinitionsProperty, ColumnDefinitions, ColumnDefinitions));
        }
    }
    
    /// <summary>
    /// Row container that defers selection changes on already-selected rows until the mouse button
    /// is released and handles double-click actions.
    /// </summary>
    public class DocumentsListViewItem : ListViewItem
    {
        /// <summary>
        /// Set when the left button went down on a row that was already selected, so mouse-up
        /// decides whether to collapse the selection to this row or, with Ctrl held, deselect it.
        /// </summary>
        private bool _mouseWasDownAndSelected;

        public DocumentsListViewItem()
            : base()
        {
            // A double-click on an unselected row is passed to the base preview handler; on a
            // selected row outside inner controls it sends a message through the owning view
            // model's messenger.
            PreviewMouseDoubleClick += (o, e) =>
            {
                if (!IsSelected)
                {
                    // The helper method gives the lambda access to the base class implementation.
                    base_OnPreviewMouseLeftButtonDown(e);
                    return;
                }

                // Double-clicks inside an inner button, text box or check box trigger no message.
                if (IsFromInnerInputControl(e.OriginalSource as DependencyObject))
                {
                    return;
                }

                var parent = this.FindAncestor<ListView>();

                // Nothing is sent unless the owning ListView's DataContext is a
                // DocumentSubSetViewModel.
                if (parent.DataContext != null && parent.DataContext is DocumentSubSetViewModel)
                {
                    var point = parent.DataContext as DocumentSubSetViewModel;

                    // A training-set parent gets an edit message; any other parent gets a message
                    // asking to show the viewer.
                    if (point.ParentDocumentSetVm.IsExtractionTrainingSet)
                    {
                        point.Messenger.Send(new EditDocumentInTrainingsetMessage());
                    }
                    else
                    {
                        point.Messenger.Send(new SetUiVisibilityMessage(typeof(ViewerViewModel), true));
                    }
                }

            };
        }

        /// <summary>
        /// Returns true when a Button, TextBox or CheckBox lies nearer to o in the visual tree than
        /// the nearest ListBoxItem.
        /// </summary>
        protected bool IsFromInnerInputControl(DependencyObject o)
        {
            int buttonLevel = 0;
            FindVisualParent<Button>(o, ref buttonLevel);

            int textboxLevel = 0;
            FindVisualParent<TextBox>(o, ref textboxLevel);

            int checkboxLevel = 0;
            FindVisualParent<CheckBox>(o, ref checkboxLevel);

            int listBoxItemLevel = 0;
            FindVisualParent<ListBoxItem>(o, ref listBoxItemLevel);

            // A type that is not found gets a level equal to the number of ancestors walked, so it
            // never counts as nearer. Example: Button at level 1 and ListBoxItem at level 4 gives
            // 1 < 4, which is true.
            if (buttonLevel < listBoxItemLevel || textboxLevel < listBoxItemLevel || checkboxLevel < listBoxItemLevel)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Decides on button-down whether selection changes now or is left for
        /// OnPreviewMouseLeftButtonUp.
        /// </summary>
        protected override void OnMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            // A click inside an inner input control makes this row the only selected item and
            // skips the base handling.
            if (IsFromInnerInputControl(e.OriginalSource as DependencyObject))
            {
                var parent = this.FindAncestor<ListBox>();
                parent.SelectedItems.Clear();

                IsSelected = true;

                return;
            }

            // An unselected row uses the normal ListBoxItem click selection.
            if (IsSelected == false)
            {
                base.OnMouseLeftButtonDown(e);
                return;
            }

            // On an already selected row, the event is marked handled and the current selection is
            // kept until the button is released.
            e.Handled = true;
            _mouseWasDownAndSelected = true;
        }

        /// <summary>
        /// Walks up the visual tree from child's parent and returns the first ancestor of type T,
        /// or null at the root; level counts the ancestors passed before the match.
        /// </summary>
        public static T FindVisualParent<T>(DependencyObject child, ref int level) where T : DependencyObject
        {
            var parentObject = VisualTreeHelper.GetParent(child);
            // The child itself is never tested; the search starts at its parent.
            if (parentObject == null) return null;

            var parent = parentObject as T;

            if (parent != null)
            {
                return parent;
            }

            // Only ancestors that did not match add to level, so a match at the direct parent
            // leaves it at 0.
            level++;

            return FindVisualParent<T>(parentObject, ref level);
        }

        /// <summary>
        /// Completes a click that started on an already selected row: without Ctrl it reduces a
        /// multi-selection to this row, and with Ctrl it deselects this row.
        /// </summary>
        protected override void OnPreviewMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            var parent = this.FindAncestor<ListBox>();

            // Example: three rows selected, then one of them is clicked without Ctrl; button-down
            // set the flag, so here the other two are deselected and only the clicked row stays.
            if (parent != null
                && parent is DocumentsListView
                && _mouseWasDownAndSelected
                && parent.SelectedItems.Count > 1 && (Keyboard.GetKeyStates(Key.LeftCtrl) & KeyStates.Down) != KeyStates.Down && (Keyboard.GetKeyStates(Key.RightCtrl) & KeyStates.Down) != KeyStates.Down)
            {
                //Deselect all items except the previously clicked/selected item.
                parent.SelectedItems.Clear();
                IsSelected = true;
                _mouseWasDownAndSelected = false;
                
                base.OnMouseLeftButtonUp(e);
                
                return;
            }

            //Support the deselecting of items by holding Ctrl and clicking the left button
            if (IsSelected == true && _mouseWasDownAndSelected && IsSelected == true)
            {
                // Example: with three rows selected, a Ctrl-click on one of them leaves the other
                // two selected.
                if ((Keyboard.GetKeyStates(Key.LeftCtrl) & KeyStates.Down) == KeyStates.Down
                    || (Keyboard.GetKeyStates(Key.RightCtrl) & KeyStates.Down) == KeyStates.Down)
                {
                    IsSelected = _mouseWasDownAndSelected = false;
                }
            }

            // Button-up is passed on to the base handling in every case, and the flag is cleared
            // so the next click starts fresh.
            base.OnMouseLeftButtonUp(e);

            _mouseWasDownAndSelected = false;
        }

        /// <summary>
        /// Calls the base preview handler on the lambda's behalf.
        /// </summary>
        private void base_OnPreviewMouseLeftButtonDown(MouseButtonEventArgs e)
        {
            base.OnPreviewMouseLeftButtonDown(e);
        }
    }
    
    /// <summary>
    /// Returns the same template for every item and stores the path string and alignment chosen
    /// when the column was built.
    /// </summary>
    public class CellTemplateSelector : DataTemplateSelector
    {
        private readonly DataTemplate _dt;
        private readonly string _bindingPath;
        public HorizontalAlignment Alignment { get; set; }

        public string BindingPath
        {
            get { return _bindingPath; }
        }

        /// <summary>
        /// DocumentsListView passes the column definition's DataContext as bindingPath, and that
        /// value is what BindingPath returns.
        /// </summary>
        public CellTemplateSelector(DataTemplate dt, string bindingPath)
        {
            _dt = dt;
            _bindingPath = bindingPath;
        }

        /// <summary>
        /// Ignores item and container and always returns the template given to the constructor,
        /// which may be null.
        /// </summary>
        public override DataTemplate SelectTemplate(object item,
                                      DependencyObject container)
        {
            return _dt;
        }
    }

}
