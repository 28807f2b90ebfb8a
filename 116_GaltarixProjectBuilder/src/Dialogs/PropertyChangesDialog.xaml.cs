/*
 * Code-behind for a grid dialog that labels each row from the view model's HeaderText and bolds
 * rows flagged in IsDump, both looked up by the row's position. Once the grid loads, each column's
 * rendered width becomes its minimum and the column switches to star sizing, so columns share
 * extra space without shrinking below their first layout.
 */
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Galtarix.ProjectBuilder.Core.ViewModels.ExtractionResults;
using Galtarix.Transformation.Shared.Extensions;
using System.CodeDom.Compiler;
using System.Windows.Markup;
using System.Windows.Input;

namespace Galtarix.ProjectBuilder.Dialogs
{
    public partial class PropertyChangesDialog
    {
        public PropertyChangesDialog()
        {
            InitializeComponent();
        }

        private void OnViewLoaded(object sender, RoutedEventArgs e)
        {
            MoveFocus(new TraversalRequest(FocusNavigationDirection.Next));
        }

        private void DataGrid_OnLoadingRow(object sender, DataGridRowEventArgs e)
        {
            var viewModel = DataContext as PropertyChangesViewModel;

            if (viewModel == null)
                return;

            var row = e.Row;
            var index = row.GetIndex();

            // HeaderText and IsDump need an entry for every row index; a shorter list throws here.
            row.Header = viewModel.HeaderText[index];

            if (viewModel.IsDump[index])
            {
                row.FontWeight = FontWeights.Bold;
            }
        }

        private void OnDataGridLoaded(object sender, RoutedEventArgs e)
        {
            PropertyChangesGrid.Columns
                .AsParallel()
                .ForEach(column =>
                {
                    column.MinWidth = column.ActualWidth;
                    column.Width = new DataGridLength(1, DataGridLengthUnitType.Star);
                });
        }
    }
}
