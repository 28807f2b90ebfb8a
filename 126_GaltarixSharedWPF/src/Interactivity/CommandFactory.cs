/*
 * Wraps interactions as WPF commands: each RelayCommand forwards Execute and CanExecute to the
 * interaction. The overloads with a result also add the given callback to OnResult, so each
 * command built that way adds one more handler.
 */
using System;
using System.Windows.Input;

namespace Galtarix.Shared.WPF.Interactivity
{
  public class CommandFactory
  {
    public static ICommand Create<TInput, TResult>(IInteraction<TInput, TResult> interaction, Action<TResult> resultaction)
    {
      // A null parameter becomes default(TInput), and any other value is cast directly, so it must
      // already be a TInput.
      var command = new RelayCommand(parameter => interaction.Execute(parameter != null ? (TInput)parameter : default(TInput)), parameter=>interaction.CanExecute(parameter != null ? (TInput)parameter : default(TInput)));
      interaction.OnResult += resultaction;
      return command;
    }
    public static ICommand Create<TResult>(IInteraction<TResult> interaction, Action<TResult> resultaction)
    {
      var command = new RelayCommand(parameter=>interaction.Execute(), parameter=>interaction.CanExecute());
      interaction.OnResult += resultaction;
      return command;
    }
    public static ICommand Create(IInteraction interaction)
    {
      var command = new RelayCommand(parameter => interaction.Execute(), parameter => interaction.CanExecute());
      return command;
    }
  }
}
