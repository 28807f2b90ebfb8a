using System;
using System.Windows.Input;

namespace Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder.Commands
{
    /// <summary>
    /// Command to train the extraction.
    /// </summary>
    public interface ITrainExtractionCommand : ICommand
    {
        /// <summary>
        /// Sets the function that will be used to determine if the locator hierarchy model should be saved to disk before traning. E.g. A message box that asks the user yes/no.
        /// </summary>
        Func<bool> AskForSaveBeforeTrainingFunction { set; }
    }
}
