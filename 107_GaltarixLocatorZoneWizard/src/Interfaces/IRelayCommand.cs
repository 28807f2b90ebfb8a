using System;
using System.Windows.Input;

namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// Interface for a slightly extended command class for <see cref="BlockingCommand"/> and <see cref="RelayBlockingCommand"/>.
    /// </summary>
    public interface IRelayCommand : ICommand
    {
        /// <summary>
        /// This delegate will be called right before the execute action, allows for "enabling" the command before executing it (to simplify performing of multiple, sequential actions, e.g. for UI double-click)
        /// </summary>
        Func<object, bool> BeforeExecute { get; set; }

        /// <summary>
        /// This delegate will be called right after the execute action, allows for "disabling" the command after executing it (to simplify performing of multiple, sequential actions, e.g. for UI double-click)
        /// </summary>
        Action<object> AfterExecute { get; set; }
    }
}
