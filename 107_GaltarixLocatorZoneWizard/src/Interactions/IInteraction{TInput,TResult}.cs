using System;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    /// <summary>
    /// Interaction interface to decouple user interaction and its result handling, see also <see cref="IInteraction"/>. Here we have one action with an input argument and a typed result.
    /// </summary>
    /// <typeparam name="TInput">The input type of this action.</typeparam>
    /// <typeparam name="TResult">The result type for this action.</typeparam>
    public interface IInteraction<TInput, TResult>
    {
        /// <summary>
        /// Both methods take the same input; PreviousPageInteraction passes the current page index
        /// to each.
        /// </summary>
        void Execute(TInput input);
        bool CanExecute(TInput input);

        event Action<TResult> OnResult;
    }
}
