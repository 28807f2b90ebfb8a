using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Media;

namespace Galtarix.Shared.WPF.TreeList
{
    /// <summary>
    /// A tree shown as a list: its items are the visible TreeNodes in display order, each row
    /// indented by its level, with a toggle that expands or collapses it.
    /// </summary>
    public class TreeList : ListView
    {
        private const double IndentPerLevel = 16;

        public TreeList()
        {
            SelectionMode = SelectionMode.Extended;
            ItemTemplate = CreateRowTemplate();
        }

        /// <summary>The selected nodes.</summary>
        /// <summary>The selected rows; setting it selects the rows given.</summary>
        public System.Collections.IList SelectedNodes
        {
            get { return SelectedItems; }
            set { SetSelectedItems(value); }
        }

        protected override void OnSelectionChanged(SelectionChangedEventArgs e)
        {
            base.OnSelectionChanged(e);
            SetSelectedNodes(SelectedItems);
        }

        /// <summary>Called with the selected rows when the selection changes, for a list that hands on the items they show.</summary>
        protected virtual void SetSelectedNodes(System.Collections.IEnumerable selectedNodes)
        {
        }

        /// <summary>Selects the rows given; false where the list can't select several.</summary>
        protected new virtual bool SetSelectedItems(System.Collections.IEnumerable selectedItems)
        {
            return base.SetSelectedItems(selectedItems);
        }

        /// <summary>The row under a point of the list, or null.</summary>
        /// <summary>Scrolls so that the last row below the node shows, and the node itself.</summary>
        public void TryToShowLastChild(TreeNode node)
        {
            var last = System.Linq.Enumerable.LastOrDefault(node.AllVisibleChildren);
            if (last != null)
            {
                ScrollIntoView(last);
            }

            ScrollIntoView(node);
        }

        public TreeListItem GetTreeListItemFromPoint(Point point)
        {
            var hit = InputHitTest(point) as DependencyObject;
            while (hit != null && !(hit is TreeListItem))
            {
                hit = VisualTreeHelper.GetParent(hit);
            }

            return hit as TreeListItem;
        }

        protected override DependencyObject GetContainerForItemOverride()
        {
            return new TreeListItem();
        }

        protected override bool IsItemItsOwnContainerOverride(object item)
        {
            return item is TreeListItem;
        }

        private static DataTemplate CreateRowTemplate()
        {
            var row = new FrameworkElementFactory(typeof(StackPanel));
            row.SetValue(StackPanel.OrientationProperty, Orientation.Horizontal);
            row.SetBinding(FrameworkElement.MarginProperty, new Binding(nameof(TreeNode.Level)) { Converter = new LevelToIndentConverter() });

            var toggle = new FrameworkElementFactory(typeof(ToggleButton));
            toggle.SetValue(FrameworkElement.WidthProperty, 16.0);
            toggle.SetBinding(ToggleButton.IsCheckedProperty, new Binding(nameof(TreeNode.IsExpanded)) { Mode = BindingMode.TwoWay });
            toggle.SetBinding(UIElement.VisibilityProperty, new Binding(nameof(TreeNode.HasChildren)) { Converter = new BooleanToVisibilityConverter() });
            row.AppendChild(toggle);

            var text = new FrameworkElementFactory(typeof(TextBlock));
            text.SetBinding(TextBlock.TextProperty, new Binding());
            row.AppendChild(text);

            return new DataTemplate { VisualTree = row };
        }

        private class LevelToIndentConverter : IValueConverter
        {
            public object Convert(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
            {
                return new Thickness((int)value * IndentPerLevel, 0, 0, 0);
            }

            public object ConvertBack(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
            {
                throw new System.NotSupportedException();
            }
        }
    }
}
