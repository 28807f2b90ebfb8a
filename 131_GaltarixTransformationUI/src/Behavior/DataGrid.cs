/*
 * Attached properties that let a WPF DataGrid build its text columns from an
 * ObservableCollection<ColumnDescriptor>. Setting Columns runs ColumnsPropertyChanged, which
 * rebuilds the grid's columns from the descriptors. If LastColumnFills is true at that moment, it
 * then widens the last column to fill the remaining space. LastColumnFills has no change callback
 * and is only read inside ColumnsPropertyChanged, so it must be set before Columns to have any
 * effect.
 */
using System;
using System.Collections.Specialized;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;

using System.Collections.ObjectModel;
using System.Linq;


using Galtarix.Transformation.UI.Core;
using DataGridColumn = System.Windows.Controls.DataGridColumn;

namespace Galtarix.Transformation.UI.Behavior
{
    public static class DataGrid
    {
        public static readonly DependencyProperty LastColumnFillsProperty = DependencyProperty.RegisterAttached("LastColumnFills", typeof(bool), typeof(DataGrid), new PropertyMetadata(false));
        public static void SetLastColumnFills(DependencyObject dependency, bool value)
        {
            dependency.SetValue(LastColumnFillsProperty, value);
        }

        public static bool GetLastColumnFills(DependencyObject dependency)
        {
            return (bool)dependency.GetValue(LastColumnFillsProperty);
        }

        private static void ColumnsPropertyChanged(DependencyObject dependency, DependencyPropertyChangedEventArgs e)
        {
            var datagrid = dependency as System.Windows.Controls.DataGrid;
            if (datagrid == null)
                return;
            // Clearing happens before the type check, so setting Columns to null or to any other
            // collection type leaves the grid with no columns, including any declared in XAML.
            datagrid.Columns.Clear();

            var list = e.NewValue as ObservableCollection<ColumnDescriptor>;
            if (list == null)
                return;

            foreach (var columnDescriptor in list)
            {
                // The path is resolved against each row item, so PropertyName must name a property
                // of the items in the grid's ItemsSource.
                var binding = new Binding(columnDescriptor.PropertyName);

                // A null or empty Format leaves StringFormat unset and the value is shown with its
                // default ToString.
                if (!string.IsNullOrEmpty(columnDescriptor.Format))
                {
                    binding.StringFormat = columnDescriptor.Format;
                }

                var column = new DataGridTextColumn()
                {
                    Header = columnDescriptor.DisplayName,
                    Binding = binding,
                };
                datagrid.Columns.Add(column);
            }

            // Make last column to fill all the availible space.
            if (GetLastColumnFills(dependency))
            {
                // LastOrDefault returns null when the descriptor list was empty and no columns
                // were added.
                var column = datagrid.Columns.LastOrDefault();
                // A width of 1 star gives this column all the width left over after the other
                // columns are sized.
                if (column != null)
                    column.Width = new DataGridLength(1, DataGridLengthUnitType.Star);
            }

            list.CollectionChanged += ColumnsOnCollectionChanged;
        }

        private static void ColumnsOnCollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            switch (e.Action)
            {
                case NotifyCollectionChangedAction.Add:
                    break;
                case NotifyCollectionChangedAction.Remove:
                    break;
                case NotifyCollectionChangedAction.Replace:
                    break;
                case NotifyCollectionChangedAction.Move:
                    break;
                case NotifyCollectionChangedAction.Reset:
                    break;
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }

        /// <summary>
        /// The default value is null, and the callback runs for every assignment that changes the
        /// value, including assignments from XAML or bindings.
        /// </summary>
        public static readonly DependencyProperty ColumnsProperty = DependencyProperty.RegisterAttached("Columns", typeof(ObservableCollection<ColumnDescriptor>), typeof(DataGrid), new UIPropertyMetadata(ColumnsPropertyChanged));
        public static void SetColumns(DependencyObject dependency, ObservableCollection<ColumnDescriptor> value)
        {
            dependency.SetValue(ColumnsProperty, value);
        }

        public static ObservableCollection<ColumnDescriptor> GetColumns(DependencyObject dependency)
        {
            return (ObservableCollection<ColumnDescriptor>)dependency.GetValue(ColumnsProperty);
        }
    }
}
