/*
 * Keeps four grid list views in step: the main matrix list, a frozen-column copy of it, a summary
 * list above it and a frozen summary list. Column widths pass between the summary and main lists,
 * horizontal and vertical scroll offsets are mirrored between lists, and selection moves both ways
 * between the view model's SelectedItems collection and the two matrix lists. Each of these paths
 * has a flag field that is set while it runs, so the echo events it causes return early instead of
 * looping. The file also shows and hides the in-cell editors (combo boxes, popups, sliders and
 * text boxes) and tracks whether one is active.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using Galtarix.ProjectBuilder.Core.ViewModels;
using Galtarix.ProjectBuilder.Core.ViewModels.GeneralPurpose;
using Galtarix.ProjectBuilder.UserControls;

namespace Galtarix.ProjectBuilder.Panes.Details
{
    public partial class MultiSelectionView
    {
        /// <summary>
        /// True while the view model's selection is copied into both matrix lists, so their
        /// SelectionChanged handlers do not write it back.
        /// </summary>
        private bool _synchingFromViewModel;
        /// <summary>
        /// Set the first time AutoSizeColumns runs; both column-width handlers ignore width changes
        /// until then.
        /// </summary>
        private bool _columnsGenerated;
        /// <summary>
        /// True while the main list's selection is mirrored into the frozen list, so the frozen
        /// list's handler does not mirror it back.
        /// </summary>
        private bool _synchingSelectionFromMain;
        /// <summary>
        /// True while list selection is written into the view model, so the CollectionChanged that
        /// this raises does not resync the lists via SetSelectedItems.
        /// </summary>
        private bool _updatingViewModel;
        /// <summary>
        /// True while a main-list scroll is being pushed to the summary and frozen lists, so their
        /// ScrollChanged handlers return early.
        /// </summary>
        private bool _inMainScroll;
        /// <summary>
        /// True while a summary column width is copied to the main list, so
        /// MatrixListView_ColumnWidthChanged does not snap it back.
        /// </summary>
        private bool _changingSummaryColumns;
        /// <summary>
        /// True while an in-cell editor is visible or a text box has focus;
        /// summaryListView_ScrollChanged then holds the summary at the main list's offset.
        /// </summary>
        private bool _editing;
        /// <summary>
        /// True while the frozen list's selection is pushed into the main list, so
        /// ListView_SelectionChanged does not push it back.
        /// </summary>
        private bool _synchingSelectionFromFrozen;
        /// <summary>
        /// True while the summary or frozen list is driving the main list's scroll position, so
        /// matrixListView_ScrollChanged does not echo it.
        /// </summary>
        private bool _inSummaryScroll;




        //
        // Public Method
        //

        public void RefreshMultiselection(IList<string> onlyThesePropertyNames = null, IList<object> forOnlyTheseOwnerObjects = null)
        {
            // Nothing happens when the DataContext is not a MultiSelectionViewModel; both filters
            // are passed through unchanged.
            var vm = DataContext as MultiSelectionViewModel;
            if (vm != null)
            {
                vm.Refresh(onlyThesePropertyNames, forOnlyTheseOwnerObjects);
            }
        }


        //
        // Constructor
        //

        /// <summary>
        /// Constructor.
        /// </summary>
        public MultiSelectionView()
        {
            InitializeComponent();
            // Removing before adding keeps the handler attached once. Main and summary lists share
            // one handler, so AutoSizeColumns runs when either finishes; it returns early while
            // their column counts differ, so the later of the two does the sizing.
            matrixListView.ColumnsGenerated -= MatrixListViewOnColumnsGenerated;
            matrixListView.ColumnsGenerated += MatrixListViewOnColumnsGenerated;

            summaryListView.ColumnsGenerated -= MatrixListViewOnColumnsGenerated;
            summaryListView.ColumnsGenerated += MatrixListViewOnColumnsGenerated;

            matrixListViewFrozen.Loaded += MatrixListViewFrozenOnLoaded;
            summaryListViewFrozen.Loaded += SummaryListViewFrozenOnLoaded;

            summaryListViewFrozen.ColumnWidthChanged += SummaryListViewFrozenOnColumnWidthChanged;
            matrixListView.Loaded += MatrixListViewOnLoaded;
            Loaded += OnLoaded;
        }

        /// <summary>
        /// With one frozen column, its first column is stretched to the whole list width again
        /// after any column width change, so the user cannot resize it.
        /// </summary>
        private void SummaryListViewFrozenOnColumnWidthChanged(object sender, EventArgs eventArgs)
        {
            var v = summaryListViewFrozen.View as GridView;
            if (summaryListViewFrozen.FrozenColumns == 1 && v.Columns.Count > 0)
            {
                v.Columns[0].Width = summaryListViewFrozen.ActualWidth;
            }
        }

        private void MatrixListViewOnLoaded(object sender, RoutedEventArgs routedEventArgs)
        {
            // Copies each summary column's rendered width onto the main column at the same
            // position, so the two headers line up on load; nothing is copied when the counts
            // differ.
            var x = matrixListView.View as GridView;
            if (x.Columns.Count > 0)
            {
                var v = matrixListView.View as GridView;
                if (v != null)
                {
                    var m = v.Columns.ToList();
                    var v2 = summaryListView.View as GridView;
                    if (v2 != null)
                    {
                        var s = v2.Columns.ToList();
                        if (m.Count != s.Count)
                        {
                            return;
                        }
                        foreach (var col in v.Columns)
                        {
                            col.Width = s[m.IndexOf(col)].ActualWidth;
                        }
                    }
                }
            }
        }

        private void SummaryListViewFrozenOnLoaded(object sender, RoutedEventArgs routedEventArgs)
        {
            // Same single-frozen-column stretch as the width-change handler, applied once when the
            // frozen summary list loads.
            var v = summaryListViewFrozen.View as GridView;
            if (summaryListViewFrozen.FrozenColumns == 1 && v.Columns.Count > 0)
            {
                v.Columns[0].Width = summaryListViewFrozen.ActualWidth;
            }
        }

        //
        // Helpers
        //

        public static TChildType FindVisualChild<TChildType>(DependencyObject parent)
            where TChildType : DependencyObject
        {
            // Depth-first search: each child is checked, then its own subtree is searched before
            // the next sibling, and the first match is returned. The parent itself is never
            // tested.
            if (parent == null)
            {
                return null;
            }

            for (int i = 0; i <= VisualTreeHelper.GetChildrenCount(parent) - 1; i++)
            {
                var child = VisualTreeHelper.GetChild(parent, i);

                var item = child as TChildType;
                if (item != null)
                {
                    return item;
                }

                var item2 = FindVisualChild<TChildType>(child);
                if (item2 != null)
                {
                    return item2;
                }
            } // for each child

            return null;
        }

        private void MatrixListViewFrozenOnLoaded(object sender, RoutedEventArgs routedEventArgs)
        {
            // The frozen list's horizontal scroll bar is hidden; its horizontal position is never
            // driven by the other lists.
            var scrollViewer = FindVisualChild<ScrollViewer>(matrixListViewFrozen);
            if (scrollViewer == null)
            {
                return;
            }
            var scrollBar = scrollViewer.Template.FindName("PART_HorizontalScrollBar", scrollViewer) as ScrollBar;
            if (scrollBar == null)
            {
                return;
            }
            scrollBar.Opacity = 0;
            scrollBar.Visibility = Visibility.Hidden;
            var view = matrixListViewFrozen.View as GridView;
            if (view == null)
            {
                return;
            }

                // The single frozen column is stretched to the list's width, as for the frozen
                // summary list.
                if (matrixListViewFrozen.FrozenColumns == 1 && view.Columns.Count > 0)
            {
                view.Columns[0].Width = matrixListViewFrozen.ActualWidth;
            }

        }

        //
        // EventHanders
        //

        void OnLoaded(object sender, RoutedEventArgs routedEventArgs)
        {
            // Pushes the view model's current selection into the lists once the control is loaded.
            if (DataContext is MultiSelectionViewModel)
            {
                SetSelectedItems((DataContext as MultiSelectionViewModel).SelectedItems);
            }
        }

        void MatrixListViewOnColumnsGenerated(object sender, EventArgs eventArgs)
        {
            AutoSizeColumns();
        }


        void AutoSizeColumns()
        {
            // The summary width handler is detached while widths are set here, so these
            // assignments are not copied back onto the main list.
            _columnsGenerated = true;
            summaryListView.ColumnWidthChanged -= summaryListView_ColumnWidthChanged;
            var d = matrixListView.View as GridView;

            var m = d.Columns.ToList();

            var d2 = summaryListView.View as GridView;
            var s = d2.Columns.ToList();

            // Sizing is skipped until both lists have the same number of columns.
            if (m.Count != s.Count)
            {
                return;
            }

            for (int i = 0; i < m.Count; i++)
            {
                // GridViewColumn's non-public DesiredWidth is read by reflection for the summary
                // column and the main column at the same index.
                var dw2 = typeof(GridViewColumn).GetProperties(
                    BindingFlags.NonPublic | BindingFlags.Instance)
                    .FirstOrDefault(p => p.Name == "DesiredWidth")
                    .GetValue(s[i], null);
                var dw = typeof(GridViewColumn).GetProperties(
                    BindingFlags.NonPublic | BindingFlags.Instance)
                    .FirstOrDefault(p => p.Name == "DesiredWidth")
                    .GetValue(m[i], null);
                // Both columns get the larger desired width; for example 80 in the summary and 120
                // in the main list set both to 120, so neither header truncates the other.
                var width = Math.Max((double)dw2, (double)dw);
                m[i].Width = width;
                s[i].Width = width;
            }
            summaryListView.ColumnWidthChanged += summaryListView_ColumnWidthChanged;
        }

        public ObservableCollection<Dictionary<string, IIndirectProperty>> SelectedItems
        {
            get
            {
                return ((ObservableCollection<Dictionary<string, IIndirectProperty>>)GetValue(SelectedItemsProperty));
            }
            set
            {
                SetValue(SelectedItemsProperty, value);
            }
        }

        /// <summary>
        /// Binds two-way by default, so a binding on SelectedItems writes back without specifying
        /// Mode; OnSelectedItemsChanged runs on each replacement.
        /// </summary>
        public static readonly DependencyProperty SelectedItemsProperty =
            DependencyProperty.Register("SelectedItems", typeof(ObservableCollection<Dictionary<string, IIndirectProperty>>),
                typeof(MultiSelectionView), new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, new PropertyChangedCallback(OnSelectedItemsChanged)));

        private static void OnSelectedItemsChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            // The handler is taken off the old collection and also off the new one before being
            // added, so a collection assigned twice is never subscribed twice. When the new value
            // is null, nothing is done.
            var me = d as MultiSelectionView;
            if (me != null)
            {
                try
                {
                    me._synchingFromViewModel = true;
                    var currentItems = e.NewValue as ObservableCollection<Dictionary<string, IIndirectProperty>>;
                    if (currentItems != null)
                    {
                        if (e.OldValue != null && e.OldValue is ObservableCollection<Dictionary<string, IIndirectProperty>>)
                        {
                            (e.OldValue as ObservableCollection<Dictionary<string, IIndirectProperty>>).CollectionChanged -= me.OnSelectedItemsCollectionChanged;
                        }
                        currentItems.CollectionChanged -= me.OnSelectedItemsCollectionChanged;

                        var currentItemsList = currentItems.ToList();
                        SyncSelectedItemsFromViewModel(currentItemsList, me);

                        currentItems.CollectionChanged += me.OnSelectedItemsCollectionChanged;
                    }
                }
                finally
                {
                    me._synchingFromViewModel = false;
                }
            }
        }

        /// <summary>
        /// Any add, remove or reset in the bound collection resyncs the whole list selection.
        /// </summary>
        private void OnSelectedItemsCollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            SetSelectedItems(sender as ObservableCollection<Dictionary<string, IIndirectProperty>>);
        }

        private void SetSelectedItems(IEnumerable<Dictionary<string, IIndirectProperty>> items)
        {
            // Skipped while the lists themselves are writing into the view model, since the lists
            // already hold that selection.
            if (_updatingViewModel)
            {
                return;
            }

            if (items != null)
            {
                SyncSelectedItemsFromViewModel(items.ToList(), this);
            }
        }

        private static void SyncSelectedItemsFromViewModel(List<Dictionary<string, IIndirectProperty>> currentItems, MultiSelectionView me)
        {
            // Both matrix lists are cleared and refilled in the collection's order; the flag makes
            // their SelectionChanged handlers ignore the events this raises.
            try
            {
                me._synchingFromViewModel = true;
                me.matrixListView.SelectedItems.Clear();
                me.matrixListViewFrozen.SelectedItems.Clear();
                currentItems.ForEach(n =>
                {
                    me.matrixListView.SelectedItems.Add(n);
                    me.matrixListViewFrozen.SelectedItems.Add(n);
                });
            }
            finally
            {
                me._synchingFromViewModel = false;
            }
        }


        private void ListView_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // SelectionChanged is a bubbling routed event, so the OriginalSource test drops events
            // raised by selectors inside cells such as combo boxes.
            if (_synchingFromViewModel)
            {
                return;
            }

            if (DataContext == null || !(DataContext is MultiSelectionViewModel) || e.OriginalSource != matrixListView)
            {
                return;
            }

            var vm = DataContext as MultiSelectionViewModel;
            if (vm.SelectedItems == null)
            {
                return;
            }

            // Removed items are taken out; each added item is removed first and then added, so an
            // item already in the collection ends up there once, at the end.
            _updatingViewModel = true;
            try
            {
                if (vm.SelectedItems != null)
                {
                    vm.SelectedItems.Locked = true;
                }

                e.RemovedItems.Cast<Dictionary<string, IIndirectProperty>>().ToList().ForEach(n =>
                {
                    vm.SelectedItems.Remove(n);
                });
                e.AddedItems.Cast<Dictionary<string, IIndirectProperty>>().ToList().ForEach(n =>
                {
                    vm.SelectedItems.Remove(n);
                    vm.SelectedItems.Add(n);
                });
            }
            finally
            {
                if (vm.SelectedItems != null)
                {
                    vm.SelectedItems.Locked = false;
                }
            }

            _updatingViewModel = false;
            // When this change came from the frozen list, it already has the selection, so
            // mirroring stops here; otherwise the frozen list is set to match, guarded so its
            // handler does not echo.
            if (_synchingSelectionFromFrozen)
            {
                return;
            }
            try
            {
                _synchingSelectionFromMain = true;
                matrixListViewFrozen.SetSelected(matrixListView.SelectedItems);
            }
            finally
            {
                _synchingSelectionFromMain = false;
            }
        }

        private void MatrixListView_ColumnWidthChanged(object sender, EventArgs e)
        {
            // The summary list sets the widths: a resized main column is reset to its summary
            // column's rendered width, found by the same position in both column lists.
            if (!_columnsGenerated || _changingSummaryColumns)
            {
                return;
            }
            var sd = sender as GridViewColumn;
            var d = matrixListView.View as GridView;
            if (d != null)
            {
                var m = d.Columns.ToList();
                var d2 = summaryListView.View as GridView;
                if (d2 != null)
                {
                    var s = d2.Columns.ToList();
                    if (m.Count != s.Count)
                    {
                        return;
                    }

                    if (sd != null)
                    {
                        sd.Width = s[m.IndexOf(sd)].ActualWidth;
                    }
                }
            }
        }

        /// <summary>
        /// A horizontal change moves the summary list to the same horizontal offset and a vertical
        /// change moves the frozen list to the same vertical offset. The flag stops their handlers
        /// from driving the main list in turn.
        /// </summary>
        private void matrixListView_ScrollChanged(object sender, ScrollChangedEventArgs e)
        {
            if (_inSummaryScroll)
            {
                return;
            }

            try
            {
                _inMainScroll = true;

                if (e.HorizontalChange != 0)
                {
                    var summaryViewer = GetScrollViewer(summaryListView) as ScrollViewer;
                    summaryViewer.ScrollToHorizontalOffset(e.HorizontalOffset);

                }
                if (e.VerticalChange != 0)
                {
                    var frozenViewer = GetScrollViewer(matrixListViewFrozen) as ScrollViewer;
                    frozenViewer.ScrollToVerticalOffset(e.VerticalOffset);
                }
            }
            finally
            {
                _inMainScroll = false;
            }
        }

        public static DependencyObject GetScrollViewer(DependencyObject o)
        {
            // Unlike FindVisualChild, the object itself is tested first, then its subtree
            // depth-first; null means no ScrollViewer was found.
            if (o is ScrollViewer)
            { return o; }

            for (int i = 0; i < VisualTreeHelper.GetChildrenCount(o); i++)
            {
                var child = VisualTreeHelper.GetChild(o, i);

                var result = GetScrollViewer(child);
                if (result != null)
                {
                    return result;
                }
            }
            return null;
        }

        private void summaryListView_ColumnWidthChanged(object sender, EventArgs e)
        {
            if (!_columnsGenerated)
            {
                return;
            }
            // A resized summary column is copied to the main column at the same position; the flag
            // stops the main handler from snapping it back. When widths already match, nothing is
            // copied.
            try
            {
                _changingSummaryColumns = true;
                var sd = sender as GridViewColumn;
                var d = matrixListView.View as GridView;
                if (d != null)
                {
                    var m = d.Columns.ToList();
                    var d2 = summaryListView.View as GridView;
                    if (d2 != null)
                    {
                        var s = d2.Columns.ToList();
                        if (m.Count != s.Count)
                        {
                            return;
                        }

                        if (sd != null && m[s.IndexOf(sd)].Width == sd.ActualWidth)
                        {
                            return;
                        }

                        if (sd != null)
                        {
                            m[s.IndexOf(sd)].Width = sd.ActualWidth;
                        }
                    }
                }
                // An auto (NaN) width is pinned to the current rendered width, so the column keeps
                // that width instead of resizing to content later.
                if (sd != null && double.IsNaN(sd.Width))
                {
                    sd.Width = sd.ActualWidth;
                }
            }
            finally
            {
                _changingSummaryColumns = false;
            }
        }

        private void summaryListView_ColumnClicked(object sender, MatrixListView.ColumnClickArgs e)
        {
            // The clicked column index sorts both matrix lists, so their rows stay in the same
            // order.
            matrixListView.SortOnColumnIndex(e.ColumnIndex);
            matrixListViewFrozen.SortOnColumnIndex(e.ColumnIndex);
        }

        private void cmb_IsVisibleChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            // A Grid whose Tag holds a Popup closes that popup when it becomes hidden; no editing
            // state changes for it.
            if (sender is Grid)
            {
                if ((sender as Grid).Tag is Popup && !(bool) e.NewValue)
                {
                    var pop = (sender as Grid).Tag as Popup;
                    if (pop != null) pop.IsOpen = false;
                }
                return;
            }

            var cmb = sender as Control;
            // Showing an editor marks editing and focuses it; hiding it clears editing and puts
            // the NoHeaderStyle resource back on it.
            if ((bool)e.NewValue)
            {
                _editing = true;
                if (cmb != null)
                {
                    cmb.Focus();
                }
            }
            else
            {
                _editing = false;
                var st = FindResource("NoHeaderStyle") as Style;
                if (cmb != null)
                {
                    cmb.Style = st;
                }
            }
        }

        private void cmb_LostFocus(object sender, RoutedEventArgs e)
        {
            var cmb = sender as Control;
            // Focus moving into an open drop-down does not count as leaving the editor.
            if (cmb is ComboBox && (cmb as ComboBox).IsDropDownOpen)
                return;

            if (cmb != null)
            {
                // Any storyboard kept in the Tag is stopped and removed before the editor
                // collapses, so its Completed handler does not show it again.
                var bsb = cmb.Tag as BeginStoryboard;
                if (bsb != null)
                {
                    bsb.Storyboard.Stop();
                    bsb.Storyboard.Remove();
                }
                cmb.Visibility = Visibility.Collapsed;
            }
        }

        private void Storyboard_Completed(object sender, EventArgs e)
        {
            // Make the control visible when the storyboard is complete
            var cg = sender as ClockGroup;
            if (cg != null)
            {
                // The target is read from the first child animation's Storyboard.Target; a Popup
                // target is opened, any other element is made visible.
                var sb = cg.Timeline as Storyboard;
                if (sb != null)
                {
                    var animation = sb.Children[0] as AnimationTimeline;
                    if (animation != null)
                    {
                        var ui = animation.GetValue(Storyboard.TargetProperty) as UIElement;
                        if (ui is Popup)
                        {
                            (ui as Popup).IsOpen = true;
                        }
                        else
                            if (ui != null) ui.Visibility = Visibility.Visible;
                    }
                }
            }
        }

        private void sldVal_Opened(object sender, EventArgs e)
        {
            var popup = sender as Popup;
            if (popup != null)
            {
                var bdr = popup.Child as Border;
                if (bdr != null)
                {
                    // The slider is looked up by name through the border and focused when the
                    // popup opens, so keyboard input reaches it at once.
                    var slider = bdr.FindName("slider") as Slider;
                    if (slider != null)
                    {
                        slider.Focus();
                    }
                }
            }
        }

        private void ListViewFrozen_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Only selection changes raised by the frozen list itself are handled, and none while
            // either sync path is running.
            if (DataContext == null || !(DataContext is MultiSelectionViewModel) || e.OriginalSource != matrixListViewFrozen)
            {
                return;
            }

            if (_synchingFromViewModel)
            {
                return;
            }
            if (_synchingSelectionFromMain)
            {
                return;
            }
            try
            {
                _updatingViewModel = true;
                _synchingSelectionFromFrozen = true;
                // When SetSelected raises the main list's SelectionChanged,
                // ListView_SelectionChanged updates the view model and then stops before mirroring
                // back, because _synchingSelectionFromFrozen is set.
                matrixListView.SetSelected(matrixListViewFrozen.SelectedItems);
            }
            finally
            {
                _updatingViewModel = false;
                _synchingSelectionFromFrozen = false;
            }
        }

        private void summaryListViewFrozen_ColumnClicked(object sender, MatrixListView.ColumnClickArgs e)
        {
            // Sorts both matrix lists by the same index, matching summaryListView_ColumnClicked.
            matrixListView.SortOnColumnIndex(e.ColumnIndex);
            matrixListViewFrozen.SortOnColumnIndex(e.ColumnIndex);
        }

        private void summaryListViewFrozen_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            // Unlike the Loaded handlers, the first column is stretched to the list width on every
            // resize without checking FrozenColumns.
            var v = sender as ListView;
            if (v != null)
            {
                var gv = v.View as GridView;
                if (gv != null && gv.Columns.Count > 0)
                {
                    gv.Columns[0].Width = v.ActualWidth;
                }
            }
        }

        private void matrixListViewFrozen_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            var v = sender as ListView;
            if (v != null)
            {
                var gv = v.View as GridView;
                if (gv != null && gv.Columns.Count > 0)
                {
                    gv.Columns[0].Width = v.ActualWidth;
                }
            }
        }

        private void summaryListView_ScrollChanged(object sender, ScrollChangedEventArgs e)
        {
            // Handled stops this ScrollChanged from bubbling further up the tree.
            e.Handled = true;

            if (_inMainScroll)
            {
                return;
            }

            // While editing, the summary is held at the main list's horizontal offset instead of
            // driving it.
            if (_editing)
            {
                try
                {
                    _inSummaryScroll = true;

                    var summaryViewer = GetScrollViewer(summaryListView) as ScrollViewer;
                    var viewer = GetScrollViewer(matrixListView) as ScrollViewer;

                    if (summaryViewer != null && viewer != null)
                    {
                        summaryViewer.ScrollToHorizontalOffset(viewer.HorizontalOffset);
                    }

                }
                finally
                {
                    _inSummaryScroll = false;
                }
            }
            else
            {
                try
                {
                    // A summary offset of 0 is treated as a reset: the summary is moved back to
                    // the main list's offset, for example from 0 to 150, and the main list is left
                    // alone.
                    if (e.HorizontalOffset == 0)
                    {

                        var summaryViewer = GetScrollViewer(summaryListView) as ScrollViewer;
                        var viewer = GetScrollViewer(matrixListView) as ScrollViewer;

                        if (summaryViewer != null && viewer != null)
                        {
                            summaryViewer.ScrollToHorizontalOffset(viewer.HorizontalOffset);
                        }

                        return;
                    }
                    // Any other summary offset drives the main list horizontally, guarded so the
                    // main handler does not push it back.
                    _inSummaryScroll = true;
                    var fd = GetScrollViewer(matrixListView) as ScrollViewer;
                    if (fd != null && sender != matrixListView)
                    {
                        fd.ScrollToHorizontalOffset(e.HorizontalOffset);
                    }

                }
                finally
                {
                    _inSummaryScroll = false;
                }
            }
        }

        private void matrixListViewFrozen_ScrollChanged(object sender, ScrollChangedEventArgs e)
        {
            // The frozen list drives the main list vertically; _inSummaryScroll is reused as the
            // guard so the main handler does not scroll the frozen and summary lists back.
            e.Handled = true;

            if (_inMainScroll)
            {
                return;
            }

            try
            {
                _inSummaryScroll = true;

                var viewer = GetScrollViewer(matrixListView) as ScrollViewer;
                if (viewer != null)
                {
                    viewer.ScrollToVerticalOffset(e.VerticalOffset);
                }
            }
            finally
            {
                _inSummaryScroll = false;
            }
        }

        private void cmb_KeyUp(object sender, KeyEventArgs e)
        {
            // On Return, logical focus moves to the nearest focusable logical ancestor within the
            // editor's focus scope, so the editor loses focus as if the user had left it.
            if (e.Key != Key.Return) return;

            var cmb = sender as FrameworkElement;
            var parent = (FrameworkElement)cmb.Parent;

            while (parent != null && !parent.Focusable)
            {
                parent = (FrameworkElement)parent.Parent;
            }

            var scope = FocusManager.GetFocusScope(cmb);
            FocusManager.SetFocusedElement(scope, parent);
        }

        private void TextBox_GotFocus(object sender, RoutedEventArgs e)
        {
            // A text box in a cell counts as an active editor while it has focus.
            _editing = true;
        }

        private void TextBox_LostFocus(object sender, RoutedEventArgs e)
        {
            _editing = false;
        }
    }
}
