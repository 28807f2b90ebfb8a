using System;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    /// <summary>
    /// Interaction interface to decouple user interaction and its result handling, see also <see cref="IInteraction"/>. Here we have one action with a typed result.
    /// </summary>
    /// <typeparam name="TResult">The result type for this action.</typeparam>
    public interface IInteraction<TResult>
    {
        /// <summary>
        /// Execute returns nothing; results arrive only through OnResult, so subscribe before
        /// calling it.
        /// </summary>
        void Execute();
        bool CanExecute();

        event Action<TResult> OnResult;
    }
}
