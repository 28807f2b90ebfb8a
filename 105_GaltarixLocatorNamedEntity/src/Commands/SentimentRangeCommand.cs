using JetBrains.Annotations;
using Galtarix.Shared.WPF;

namespace Galtarix.Locator.NamedEntity.Commands
{
    /// <summary>
    /// Represents a command to switch sentiment range content.
    /// </summary>
    public class SentimentRangeCommand : BaseCommand
    {
        /// <summary>
        /// Initializes an instance of the <see cref="SentimentRangeCommand"/> class.
        /// </summary>
        /// <param name="viewModel">The general tab view model.</param>
        public SentimentRangeCommand(GeneralTabViewModel viewModel)
        {
            ViewModel = viewModel;
        }

        /// <summary>
        /// Gets the general tab view model.
        /// </summary>
        [NotNull]
        public GeneralTabViewModel ViewModel { get; }

        /// <summary>
        /// Determines whether the command can execute.
        /// </summary>
        /// <param name="parameter">The parameter of type <see cref="SentimentFilterMode" />.</param>
        public override bool CanExecute(object parameter)
        {
            // Any parameter that is not a SentimentFilterMode, including null, disables the
            // command.
            return parameter is SentimentFilterMode;
        }

        /// <summary>
        /// Updates sentiment range min and max content based on the current sentiment filter mode.
        /// </summary>
        /// <param name="parameter">The parameter of type <see cref="SentimentFilterMode" />.</param>
        public override void Execute(object parameter)
        {
            if (!(parameter is SentimentFilterMode sentimentFilterMode))
            {
                return;
            }

            if (sentimentFilterMode == SentimentFilterMode.Custom)
            {
                // Custom keeps whatever minimum, maximum and inversion the user has set; only
                // presets overwrite them.
                return;
            }

            // The preset bounds come from the shared converter, so this command and any binding
            // through that converter show the same range.
            var (min, max) = SentimentFilterModeToRangeConverter.Convert(sentimentFilterMode);

            ViewModel.SentimentRangeMinimum = min;
            ViewModel.SentimentRangeMaximum = max;
            // A preset always describes a plain range, so any earlier inversion is cleared with
            // it.
            ViewModel.InvertSentimentRange = false;
        }
    }
}
