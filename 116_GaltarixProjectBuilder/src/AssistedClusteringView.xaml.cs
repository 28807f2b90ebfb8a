/*
 * Runs the assisted clustering screen as a WPF user control and registers it in the ServiceLocator
 * as the IAssistedClusteringViewService, which exposes the control's enabled state. Most handlers
 * read an AssistedClusteringViewModel from DataContext. Splitter drags swap the viewer's zoom mode
 * for a fixed zoom and restore it afterwards. Tab changes move the viewer bindings to the viewer
 * on the active tab. Key handlers page through a document's pages or step through the document
 * list. While an arrow key auto-repeats, the list view's SelectedItem binding is cleared and
 * _isRepeat is set, and the preview key-up handler rebuilds it, so the two preview handlers work
 * as a pair.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Input;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.Clustering;
using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
using Galtarix.ProjectBuilder.Panes.Viewer;
using Galtarix.ProjectBuilder.UserControls;
using Galtarix.Shared.WPF;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF.Dialogs.Common.ServiceSupport;
using Galtarix.Shared.WPF.Services;

namespace Galtarix.ProjectBuilder
{
    /// <summary>
    /// Interaction logic for AssistedClusteringView.xaml
    /// </summary>
    public partial class AssistedClusteringView :
#pragma warning disable CSE0003
        UserControl,
#pragma warning restore CSE0003
        IAssistedClusteringViewService
    {
        /// <summary>
        /// Becomes the MaxLength of the editable text box inside each label combo box once that
        /// combo box has loaded.
        /// </summary>
        private const int COMBOBOX_MAX_LENGTH = 200;
        /// <summary>
        /// Smallest width, in device-independent units, that OnThumbDeltaDrag allows for a list
        /// view column while it is being resized.
        /// </summary>
        private const double GRIDVIEWCOLUMN_MIN_WIDTH = 15.0;

        /// <summary>
        /// Whether a navigation key is held down and the selection binding is suspended
        /// </summary>
        private bool _isRepeat;

        /// <summary>
        /// Zoom mode saved by Splitter_DragStarted and restored by Splitter_DragCompleted. Starting
        /// as Custom means that a completion with no saved mode leaves the viewer at a fixed zoom.
        /// </summary>
        private ViewerZoomMode _oldZoomMode = ViewerZoomMode.Custom;

        /// <summary>
        /// Initializes a new instance of the <see cref="AssistedClusteringView" /> class.
        /// </summary>
        public AssistedClusteringView()
        {
            // Must run first, because the rest of the constructor uses ReviewDocumentsListView and
            // DevPrintLogButton, which the XAML creates.
            InitializeComponent();

            // Register the service
            if (ServiceLocator.ContainsService(typeof(IAssistedClusteringViewService)))
            {
                // An earlier registration is removed before adding this one, so the locator hands
                // out the most recently constructed view.
                ServiceLocator.RemoveService<IAssistedClusteringViewService>();
            }

            ServiceLocator.AddService<IAssistedClusteringViewService>(this);

            // Passing true makes the handler run even for DragDelta events already marked handled,
            // such as those processed by a column header's resize thumb.
            ReviewDocumentsListView.AddHandler(Thumb.DragDeltaEvent, new DragDeltaEventHandler(OnThumbDeltaDrag),
                true);

            // Hidden still reserves the button's layout space, whereas Collapsed would not.
            DevPrintLogButton.Visibility = Visibility.Hidden;
            // The list view is expected to use a GridView, and the loop below reads its Columns.
            var gridView = ReviewDocumentsListView.View as GridView;
            // Matching columns are gathered first and removed in a second loop, because removing
            // from gridView.Columns during the foreach would invalidate the enumerator.
            var columnsToRemove = new List<GridViewColumn>();
            foreach (var column in gridView.Columns)
            {
                // Headers are compared through their string form with a case-sensitive StartsWith,
                // so a header "DEV:Score" is removed while "Dev:Score" stays.
                if (column.Header.ToString().StartsWith("DEV:"))
                {
                    columnsToRemove.Add(column);
                }
            }

            foreach (var col in columnsToRemove)
            {
                gridView.Columns.Remove(col);
            }
        }

        /// <summary>
        /// Once the view has loaded, keyboard focus moves from the control to the next focusable
        /// element in tab order.
        /// </summary>
        private void OnViewLoaded(object sender, RoutedEventArgs e)
        {
            var tReq = new TraversalRequest(FocusNavigationDirection.Next);
            MoveFocus(tReq);
        }

        /// <summary>
        /// Before a drag begins, a non-Custom zoom mode is replaced with an equal fixed percentage,
        /// so the page keeps its size while the splitter moves. The percentage is 100 × viewer size
        /// / page size, using the smaller of the two axes.
        /// </summary>
        private void Splitter_DragStarted(object sender, DragStartedEventArgs e)
        {
            if (DataContext is AssistedClusteringViewModel)
            {
                var model = DataContext as AssistedClusteringViewModel;

                // Check, whether the viewer is available
                // Due to limitations of WPF, the checks for visibility have to be skipped
                if (model.Viewer.ZoomPageCommand.CanExecute(null))
                {
                    // Saved before the mode is overwritten, so that DragCompleted can restore it.
                    _oldZoomMode = model.Viewer.ZoomMode;

                    // Not for custom zoom, which is exactly represented
                    if (_oldZoomMode != ViewerZoomMode.Custom)
                    {
                        var index = model.Viewer.Page.PageIndex;
                        // Width and height come from the page at the viewer's current PageIndex in
                        // the underlying document's page collection.
                        var width = model.Viewer.Page.OwnerDocument.XDocument.CDoc.Pages.ItemByIndex[index]
                            .Width;
                        var height = model.Viewer.Page.OwnerDocument.XDocument.CDoc.Pages.ItemByIndex[index]
                            .Height;

                        // Example: a 1000×1500 page in an 800×600 viewer gives zoomX 80 and zoomY
                        // 40, so Math.Min picks 40 and the whole page stays visible.
                        var zoomX = 100.0 * ClusteringIdentifyViewerControl.ActualWidth / width;
                        var zoomY = 100.0 * ClusteringIdentifyViewerControl.ActualHeight / height;

                        var zoom = Math.Min(zoomX, zoomY);

                        // The mode is switched to Custom before Zoom is assigned.
                        model.Viewer.ZoomMode = ViewerZoomMode.Custom;
                        model.Viewer.Zoom = zoom;
                    }
                }
            }
        }

        /// <summary>
        /// Puts back the mode saved at drag start, so a fit-type mode can recompute itself for the
        /// viewer's new size. It is guarded by the same CanExecute check as the start handler.
        /// </summary>
        private void Splitter_DragCompleted(object sender, DragCompletedEventArgs e)
        {
            if (DataContext is AssistedClusteringViewModel)
            {
                var model = DataContext as AssistedClusteringViewModel;

                // Check, whether the viewer is available
                // Due to limitations of WPF, the checks for visibility have to be skipped
                if (model.Viewer.ZoomPageCommand.CanExecute(null))
                {
                    model.Viewer.ZoomMode = _oldZoomMode;
                }
            }
        }

        /// <summary>
        /// A double-click on the splitter always sets ZoomFit, whatever mode was saved before.
        /// </summary>
        private void Splitter_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            var model = DataContext as AssistedClusteringViewModel;
            if (model != null)
            {
                model.Viewer.ZoomMode = ViewerZoomMode.ZoomFit;
            }
        }

        private void DocumentLabel_GotFocus(object sender, RoutedEventArgs e)
        {
            FocusEditableComboBoxTextField(sender);
        }

        /// <summary>
        /// Template.FindName needs the template to be applied, which has happened by the time
        /// Loaded is raised.
        /// </summary>
        private void DocumentLabel_Loaded(object sender, EventArgs e)
        {
            var comboBox = (ComboBox)sender;
            if (comboBox == null)
            {
                return;
            }

            // The textbox is part of the control template
            var textBox = (TextBox)comboBox.Template.FindName("PART_EditableTextBox", comboBox);
            if (textBox != null)
            {
                textBox.MaxLength = COMBOBOX_MAX_LENGTH;
            }
        }

        /// <remarks>
        /// When a user holds left or right arrow key down then scrolling through documents stops
        /// because listview item navigation operates with 'Up' and 'Down' keys.
        /// As a result, 'Left' and 'Right' arrow key button on the keyboard are being ignored.
        /// </remarks>
        private void OnNavigationPreviewKeyDown(object sender, KeyEventArgs e)
        {
            // Acts only on the first auto-repeated event of a held key, because !_isRepeat lets
            // the binding be cleared once per hold.
            if ((sender is ComboBox || sender is ListView) && e.IsRepeat && !_isRepeat)
            {
                if (e.Key == Key.Left || e.Key == Key.Right || e.Key == Key.Up || e.Key == Key.Down)
                {
                    //slow down scrolling by resetting binding between viewmodel and ui
                    //binding is recreated when 'Left', 'Right', 'Up', 'Down' buttons are released
                    BindingOperations.ClearBinding(ReviewDocumentsListView, Selector.SelectedItemProperty);
                    _isRepeat = true;
                }
            }

            // The Ctrl combinations are checked on every key-down, including repeats,
            // independently of the repeat handling above.
            if (Keyboard.IsKeyDown(Key.LeftCtrl) || Keyboard.IsKeyDown(Key.RightCtrl))
            {
                //use ctrl+left and ctrl+right for paging back and forward on document pages
                if (e.Key == Key.Left || e.Key == Key.Right)
                {
                    // Lookup the DocumentViewModel from either source
                    DocumentViewModel doc = null;
                    // From the list view, the document is the selected row. From a combo box
                    // inside a row, it is that row's DataContext.
                    if (sender is ListView)
                    {
                        doc = (sender as ListView).SelectedItem as DocumentViewModel;
                    }
                    if (sender is ComboBox)
                    {
                        doc = (sender as ComboBox).DataContext as DocumentViewModel;
                    }
                    if (doc == null)
                    {
                        return;
                    }

                    // Update the selected page
                    if (doc.Pages.Count > 0)
                    {
                        // Make sure to work with a valid index
                        int curIndex = doc.SelectedPage == null ? 0 : doc.SelectedPage.PageIndex;
                        // Only Left or Right reaches this point, so the -1 is always overwritten.
                        int newIndex = -1;

                        // Find the new index based on the key
                        if (e.Key == Key.Left)
                        {
                            // Clamped at the first page. Example: on page index 0, Ctrl+Left stays
                            // on 0.
                            newIndex = curIndex - 1;
                            if (newIndex < 0)
                            {
                                newIndex = 0;
                            }
                        }
                        else if (e.Key == Key.Right)
                        {
                            // Clamped at the last page. Example: with 3 pages on index 2,
                            // Ctrl+Right stays on 2.
                            newIndex = curIndex + 1;
                            if (newIndex >= doc.Pages.Count)
                            {
                                newIndex = doc.Pages.Count - 1;
                            }
                        }

                        // Set the selected page
                        doc.SelectedPage = doc.Pages[newIndex];
                    }
                }
                else if (e.Key == Key.Up)
                {
                    // Ctrl+Up and Ctrl+Down move through documents only when the list view itself
                    // raised the event. A combo box sender returns here.
                    var listView = sender as ListView;
                    if (listView == null)
                    {
                        return;
                    }

                    SelectPreviousItemInCollectionView(listView);
                }
                else if (e.Key == Key.Down)
                {
                    var listView = sender as ListView;
                    if (listView == null)
                    {
                        return;
                    }

                    SelectNextItemInCollectionView(listView);
                }
            }
        }

        private void OnNavigationPreviewKeyUp(object sender, KeyEventArgs e)
        {
            // Does nothing unless the key-down handler cleared the binding during an auto-repeat.
            if ((sender is ComboBox || sender is ListView) && _isRepeat)
            {
                if (e.Key == Key.Left || e.Key == Key.Right || e.Key == Key.Up || e.Key == Key.Down)
                {
                    // For a combo box this finds the enclosing list, because GetSelector searches
                    // the ancestors of combo boxes.
                    var selector = GetSelector(sender as DependencyObject);
                    if (selector == null)
                    {
                        return;
                    }

                    // ItemsSource is cast directly to ListCollectionView. A null source passes the
                    // cast and ends the handler at the next check.
                    var collection = (ListCollectionView)selector.ItemsSource;
                    if (collection == null)
                    {
                        return;
                    }

                    // The collection view's current item becomes the document to select.
                    var item = collection.CurrentItem;

                    //if the listview or combobox is contains no doc e.g. at start or after reclustering item is null,
                    //ctrl up or down will correctly select next page though.
                    if (item == null)
                    {
                        // Brings an out-of-range position back inside the collection. In an empty
                        // collection the item stays null and no document is assigned.
                        if (collection.IsCurrentAfterLast)
                        {
                            collection.MoveCurrentToLast();
                        }

                        if (collection.IsCurrentBeforeFirst)
                        {
                            collection.MoveCurrentToFirst();
                        }

                        item = collection.CurrentItem;
                    }

                    // Allow navigation through pages
                    var context = DataContext as AssistedClusteringViewModel;
                    if (context != null)
                    {
                        if (item is DocumentViewModel)
                        {
                            // Written to the view model before the binding is rebuilt, so the new
                            // binding sets the list's SelectedItem to this document.
                            context.SelectedDocument = item as DocumentViewModel;
                        }

                        //continue navigation after resetting binding that was lost while scrolling
                        var binding = new Binding
                        {
                            Source = context,
                            Path = new PropertyPath(nameof(context.SelectedDocument))
                        };

                        // Selector.SelectedItem binds two-way by default, so later user selections
                        // flow back into SelectedDocument.
                        BindingOperations.SetBinding(ReviewDocumentsListView, Selector.SelectedItemProperty, binding);
                    }

                    // Early returns above leave _isRepeat set. The next key-down then does not
                    // clear the binding again, and the next arrow key-up runs this restore again.
                    _isRepeat = false;
                }
            }
        }

        /// <summary>
        /// Pressing Enter in a label's text box with a valid label moves to the next row. On the
        /// last row it instead focuses the continue button in step 1 or the update button in step
        /// 2. Other steps do nothing.
        /// </summary>
        private void OnNavigationKeyUp(object sender, KeyEventArgs e)
        {
            // Navigate behaviour on label control
            if (sender is ComboBox)
            {
                var comboBox = sender as ComboBox;
                var tb = comboBox.Template.FindName("PART_EditableTextBox", comboBox) as TextBox;

                // Reacts only while the user is typing in that label's text box.
                if (tb == null || !tb.IsFocused)
                {
                    return;
                }

                if (e.Key.Equals(Key.Return) || e.Key.Equals(Key.Return))
                {
                    if (DocumentViewModel.ValidateLabel(tb.Text, false))
                    {
                        var selector = GetSelector(comboBox);
                        if (selector == null)
                        {
                            return;
                        }

                        // Example: with 5 rows, SelectedIndex 4 is the last one, so focus moves to
                        // a button instead of advancing.
                        if (selector.SelectedIndex == selector.Items.Count - 1)
                        {
                            var clusteringViewModel = DataContext as AssistedClusteringViewModel;
                            if (clusteringViewModel != null && clusteringViewModel.CurrentStep == 1)
                            {
                                ContinueClusteringButton.Focus();
                            }
                            else if (clusteringViewModel != null && clusteringViewModel.CurrentStep == 2)
                            {
                                UpdateClusteringButton.Focus();
                            }
                        }
                        else
                        {
                            SelectNextItemInCollectionView(comboBox);
                            // Marked handled only when the selection moves to the next row.
                            e.Handled = true;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Moves the collection's current item back by one, but never before the first position: at
        /// CurrentPosition 0 nothing changes.
        /// </summary>
        private void SelectPreviousItemInCollectionView(DependencyObject sender)
        {
            var selector = GetSelector(sender);
            if (selector == null)
            {
                return;
            }

            if (selector.Items.CurrentPosition > 0)
            {
                selector.Items.MoveCurrentToPrevious();
            }
        }

        /// <summary>
        /// Moves the current item forward by one, but never past the last position. At Count - 1
        /// nothing changes.
        /// </summary>
        private void SelectNextItemInCollectionView(DependencyObject sender)
        {
            var selector = GetSelector(sender);
            if (selector == null)
            {
                return;
            }

            if (selector.Items.CurrentPosition < selector.Items.Count - 1)
            {
                selector.Items.MoveCurrentToNext();
            }
        }

        /// <summary>
        /// A ComboBox is itself a Selector, but here it is a row's label editor, so the search goes
        /// up to the enclosing selector. Any element that is not a selector also searches its
        /// ancestors. Returns null when no selector is found.
        /// </summary>
        private static Selector GetSelector(DependencyObject sender)
        {
            if (!(sender is Selector) || sender is ComboBox)
            {
                // Need to navigate up to the list view
                var parentSelectorFound = VisualTreeHelperExtensions.FindAncestor<Selector>(sender);
                return parentSelectorFound;
            }

            return sender as Selector;
        }

        /// <summary>
        /// Enforces the minimum on every drag delta. Example: dragging a column down to ActualWidth
        /// 9 sets its Width back to 15. The thumb's TemplatedParent is the header that owns the
        /// column.
        /// </summary>
        private void OnThumbDeltaDrag(object sender, DragDeltaEventArgs e)
        {
            var thumb = e.OriginalSource as Thumb;
            if (thumb != null)
            {
                var thumbHeader = thumb.TemplatedParent as GridViewColumnHeader;
                if (thumbHeader != null)
                {
                    if (thumbHeader.Column.ActualWidth < GRIDVIEWCOLUMN_MIN_WIDTH)
                    {
                        thumbHeader.Column.Width = GRIDVIEWCOLUMN_MIN_WIDTH;
                    }
                }
            }
        }

        /// <summary>
        /// The e.Source check skips SelectionChanged events bubbling up from nested selectors such
        /// as the list and its combo boxes. Both viewers are unbound first, so at most one viewer
        /// is bound to the view model's document. Index 1 binds the identify viewer and index 2
        /// binds the review viewer. Any other tab leaves both unbound.
        /// </summary>
        private void OnTabSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (e.Source is TabControl)
            {
                var tabControl = e.Source as TabControl;

                ClearViewerBindings(ClusteringIdentifyViewerControl);
                ClearViewerBindings(ClusteringReviewViewerControl);

                switch (tabControl.SelectedIndex)
                {
                    case 1:
                        SetViewerBindings(ClusteringIdentifyViewerControl);
                        break;

                    case 2:
                        SetViewerBindings(ClusteringReviewViewerControl);
                        // Scrolls the selected document into view on entering the review tab.
                        ReviewDocumentsListView.ScrollIntoView(ReviewDocumentsListView.SelectedItem);
                        break;
                }
            }
        }

        private void ClearViewerBindings(DependencyObject target)
        {
            BindingOperations.ClearBinding(target, ViewerControl.DocumentProperty);
            BindingOperations.ClearBinding(target, ViewerControl.CurrentPageProperty);
        }

        private void SetViewerBindings(ViewerControl target)
        {
            // Without a view model the target keeps the bindings just cleared and stays unbound.
            var model = DataContext as AssistedClusteringViewModel;
            if (model != null)
            {
                // The bindings use the Viewer instance read now as their Source, so they follow
                // its Document and Page properties rather than the model's Viewer property.
                var documentBinding = new Binding
                {
                    Source = model.Viewer,
                    Path = new PropertyPath(nameof(model.Viewer.Document))
                };
                var pageBinding = new Binding
                {
                    Source = model.Viewer,
                    Path = new PropertyPath(nameof(model.Viewer.Page))
                };

                target.SetBinding(ViewerControl.DocumentProperty, documentBinding);
                target.SetBinding(ViewerControl.CurrentPageProperty, pageBinding);
            }
        }

        /// <summary>
        /// Focuses the label text only when the combo box becomes visible, not when it is hidden.
        /// </summary>
        private void OnAssignComboBoxIsVisibleChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            var senderUIElement = sender as UIElement;

            if (senderUIElement != null && (bool)e.NewValue)
            {
                FocusEditableComboBoxTextField(sender);
            }
        }

        /// <summary>
        /// Returns early if the template is not yet applied or has no editable text box.
        /// </summary>
        private static void FocusEditableComboBoxTextField(object sender)
        {
            var senderCombobox = sender as ComboBox;

            if (senderCombobox == null || senderCombobox.Template == null)
            {
                return;
            }

            // The textbox is part of the control template
            var tb = senderCombobox.Template.FindName("PART_EditableTextBox", senderCombobox) as TextBox;

            if (tb == null)
            {
                return;
            }

            // Focus label textbox
            tb.Focus();
            // Move caret to text end
            tb.SelectionStart = tb.Text.Length;
        }

        /// <summary>
        /// Selects the row that contains the focused checkbox, so the row being edited is also the
        /// selected item.
        /// </summary>
        private void OnIgnoreCheckboxGotFocus(object sender, RoutedEventArgs e)
        {
            if (sender == null)
            {
                return;
            }

            var listViewItemFound = VisualTreeHelperExtensions.FindAncestor<ListViewItem>(sender as DependencyObject);

            if (listViewItemFound != null)
            {
                listViewItemFound.IsSelected = true;
            }
        }

        /// <summary>
        /// Marks Ctrl+left-clicks on a row as handled during the preview phase, so the list's own
        /// click selection handling does not run for them. Clicks outside any row are left alone.
        /// </summary>
        private void OnListViewPreviewMouseDown(object sender, MouseButtonEventArgs e)
        {
            var listView = sender as ListView;
            if (listView == null)
            {
                return;
            }

            var originalSource = e.OriginalSource as DependencyObject;
            if (originalSource == null)
            {
                return;
            }

            // ContainerFromElement maps the clicked element to its row container and returns null
            // for clicks outside the rows.
            var listViewItemFound = ItemsControl.ContainerFromElement(listView, originalSource) as ListViewItem;
            if (listViewItemFound != null)
            {
                e.Handled = GetCtrlMouseLeftPressed(e);
            }
        }

        /// <summary>
        /// True only when the left button changed to pressed while either Ctrl key is held down.
        /// </summary>
        private static bool GetCtrlMouseLeftPressed(MouseButtonEventArgs e)
        {
            var ctrlPressed = Keyboard.IsKeyDown(Key.LeftCtrl) || Keyboard.IsKeyDown(Key.RightCtrl);
            return e.ButtonState == MouseButtonState.Pressed && e.ChangedButton == MouseButton.Left && ctrlPressed;
        }

        /// <summary>
        /// Retrieves the <see cref="DependencyObject" /> for this object.
        /// </summary>
        /// <returns>
        /// The window that this control is part of.
        /// </returns>
        /// <remarks>In an UserControl, the Parent corresponds to the element containing it.</remarks>
        public DependencyObject GetWindow()
        {
            // Parent is the element that directly contains this control, which is a window only
            // when the control is hosted there directly.
            return Parent;
        }

        /// <summary>
        /// The full type name, for example "Galtarix.ProjectBuilder.AssistedClusteringView".
        /// </summary>
        public string FriendlyName => GetType().ToString();

        public bool IsGUIEnabled()
        {
            return IsEnabled;
        }

        public void SetGUIEnabled(bool value)
        {
            IsEnabled = value;
        }

        /// <summary>
        /// Returns the state in effect before the call, so a caller can pass it to
        /// RestoreGUIEnabled later. Example: if the control is enabled, EnsureGUIEnabled(false)
        /// disables it and returns true.
        /// </summary>
        public bool EnsureGUIEnabled(bool newValue)
        {
            var oldState = IsEnabled;
            if (oldState == newValue)
            {
                return oldState;
            }

            SetGUIEnabled(newValue);
            return oldState;
        }

        /// <summary>
        /// Changes IsEnabled only when it differs from the requested value.
        /// </summary>
        public void RestoreGUIEnabled(bool value)
        {
            if (IsEnabled != value)
            {
                SetGUIEnabled(value);
            }
        }
    }
}
