/*
 * Three interaction contracts that differ in whether they take an input and whether they report a
 * result through an OnResult event.
 */
using System;

namespace Galtarix.Shared.WPF.Interactivity
{
  public interface IInteraction
  {
    void Execute();

    bool CanExecute();
  }

  public interface IInteraction<TResult>
  {
    void Execute();

    bool CanExecute();

    event Action<TResult> OnResult;
  }

  public interface IInteraction<TInput, TResult>
  {
    void Execute(TInput input);

    bool CanExecute(TInput input);

    event Action<TResult> OnResult;
  }
}
