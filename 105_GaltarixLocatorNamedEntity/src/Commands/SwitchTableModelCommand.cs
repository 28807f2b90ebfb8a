using JetBrains.Annotations;
using Galtarix.Shared.WPF;
using Galtarix.Transformation.Shared.Extensions;
using System.Linq;

namespace Galtarix.Locator.NamedEntity.Commands
{
    /// <summary>
    /// Represents a command to switch the table model.
    /// </summary>
    public class SwitchTableModelCommand : BaseCommand
    {
        private readonly ITableLoader _tableLoader;

        /// <summary>
        /// Initializes an instance of the <see cref="SwitchTableModelCommand"/> class.
        /// </summary>
        /// <param name="viewModel">The general tab view model.</param>
        /// <param name="tableLoader">The table loader.</param>
        public SwitchTableModelCommand(
            GeneralTabViewModel viewModel,
            ITableLoader tableLoader)
        {
            ViewModel = viewModel;
            _tableLoader = tableLoader;
        }

        /// <summary>
        /// Gets the general tab view model.
        /// </summary>
        [NotNull]
        public GeneralTabViewModel ViewModel { get; }

        /// <summary>
        /// Determines whether the command can execute.
        /// </summary>
        /// <param name="parameter">The parameter of type string.</param>
        public override bool CanExecute(object parameter)
        {
            // A null or non-string parameter disables switching.
            if (!(parameter is string tableModelName))
            {
                return false;
            }

            // An empty name is allowed so the selection can be cleared; otherwise the name must
            // match the value of a loaded table model.
            return string.IsNullOrEmpty(tableModelName) ||
                   _tableLoader.GetTableModels().Any(item => item.Value == tableModelName);
        }

        /// <summary>
        /// Updates table and column content based on selected table model.
        /// </summary>
        /// <param name="parameter">The parameter of type string.</param>
        public override void Execute(object parameter)
        {
            if (!(parameter is string tableModelName))
            {
                return;
            }

            // Old columns and mappings are cleared first, so mappings from the previous table
            // never point into the new one.
            Clear();

            // Execute does not recheck the name against the loaded models; an empty name still
            // clears the columns and mappings.
            var tableColumns = _tableLoader.GetTableColumns(tableModelName);

            ViewModel.TableColumns.AddRangeUnique(tableColumns);
        }

        /// <summary>
        /// -1 marks a column as unmapped; the zero-mapping validation tests for this exact value.
        /// </summary>
        private void Clear()
        {
            ViewModel.TableColumns.Clear();
            // All four mappings are reset together, which makes the zero-mapping validation fail
            // until at least one is chosen again.
            ViewModel.SelectedTextColumnId = -1;
            ViewModel.SelectedConfidenceColumnId = -1;
            ViewModel.SelectedEntityTypeColumnId = -1;
            ViewModel.SelectedSentimentColumnId = -1;
        }
    }
}
