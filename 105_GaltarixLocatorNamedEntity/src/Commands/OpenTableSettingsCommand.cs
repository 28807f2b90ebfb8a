using System.Windows;
using JetBrains.Annotations;
using Galtarix.Shared.WPF;
using Galtarix.Transformation.Shared.Extensions;

namespace Galtarix.Locator.NamedEntity.Commands
{
    /// <summary>
    /// Represents a command to open the Table settings dialog.
    /// </summary>
    public class OpenTableSettingsCommand : BaseCommand
    {
        /// <summary>
        /// The loader is not null-checked here; a null loader only fails when the dialog returns
        /// true.
        /// </summary>
        [NotNull]
        private readonly ITableLoader _tableLoader;

        [NotNull]
        private readonly IApplicationWindow _applicationWindow;

        /// <summary>
        /// Initializes an instance of the <see cref="OpenTableSettingsCommand"/> class.
        /// </summary>
        /// <param name="viewModel">The general tab view model.</param>
        /// <param name="tableLoader">The table loader.</param>
        /// <param name="applicationWindow">The application window.</param>
        public OpenTableSettingsCommand(
            GeneralTabViewModel viewModel,
            ITableLoader tableLoader,
            IApplicationWindow applicationWindow = null)
        {
            ViewModel = viewModel;
            _tableLoader = tableLoader;
            // When no window is passed, the shared application window from modInfo is used.
            _applicationWindow = applicationWindow ?? modInfo.pApplicationWindow;
        }

        /// <summary>
        /// Gets the general tab view model.
        /// </summary>
        [NotNull]
        public GeneralTabViewModel ViewModel { get; }

        /// <summary>
        /// Calls the application window to show the Table settings dialog.
        /// </summary>
        /// <param name="parameter">The command parameter cannot be used.</param>
        public override void Execute(object parameter)
        {
            var retVal = false;
            // The dialog reports through a ref flag; anything but true leaves the lists untouched.
            _applicationWindow.ShowTableSettingsDialog(ref retVal);

            if (retVal)
            {
                // Unique adds keep entries that are already listed, so repeated openings do not
                // duplicate models or columns.
                ViewModel.TableModels.AddRangeUnique(_tableLoader.GetTableModels());
                // Columns are looked up for the model that is selected now, which may differ from
                // any model just added.
                ViewModel.TableColumns.AddRangeUnique(_tableLoader.GetTableColumns(ViewModel.SelectedTableModel));
            }
        }
    }
}
