using System.Windows;
using System.Windows.Controls;

namespace Galtarix.ConfigSetManager.Ui
{
    /// <summary>
    /// IsEditable on a data grid: while false the grid is read-only; set to true, it starts editing the current cell,
    /// so that a new or renamed configuration set can be named at once.
    /// </summary>
    public static class DatagridExtension
    {
        public static readonly DependencyProperty IsEditableProperty =
            DependencyProperty.RegisterAttached("IsEditable", typeof(bool), typeof(DatagridExtension),
                new FrameworkPropertyMetadata(false, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, IsEditableChanged));

        public static bool GetIsEditable(DataGrid dataGrid)
        {
            return (bool)dataGrid.GetValue(IsEditableProperty);
        }

        public static void SetIsEditable(DataGrid dataGrid, bool value)
        {
            dataGrid.SetValue(IsEditableProperty, value);
        }

        private static void IsEditableChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var dataGrid = (DataGrid)d;
            var isEditable = (bool)e.NewValue;
            dataGrid.IsReadOnly = !isEditable;
            if (isEditable && dataGrid.SelectedItem != null)
            {
                dataGrid.CurrentCell = new DataGridCellInfo(dataGrid.SelectedItem, dataGrid.Columns[0]);
                dataGrid.BeginEdit();
            }
        }
    }
}
