namespace Galtarix.Locator.ZoneWizard
{
  using System;
  using System.Windows.Input;

  using Galtarix.Locator.ZoneWizard.Interactions;
  using RelayCommand = Galtarix.Shared.WPF.Interactivity.RelayCommand;

  /// <summary>
  /// Factory class which turns an <see cref="IInteraction"/> into a corresponding <see cref="ICommand"/>.
  /// </summary>
  public class CommandFactory
  {
    #region Public methods

    /// <summary>
    /// Creates, configures and returns an <see cref="ICommand"/> for the specified
    /// <see cref="IInteraction"/>.
    /// </summary>
    /// <typeparam name="TInput">The input parameter for the <see cref="IInteraction"/>.</typeparam>
    /// <typeparam name="TResult">The result type for the <see cref="IInteraction"/>.</typeparam>
    /// <param name="interaction">The <see cref="IInteraction"/> associated with the command.</param>
    /// <param name="resultaction">The event handler to handle the interaction's result.</param>
    /// <returns>A <see cref="RelayCommand"/> for the specified <see cref="IInteraction"/>.</returns>
    public static ICommand Create<TInput, TResult>(IInteraction<TInput, TResult> interaction, Action<TResult> resultaction)
    {
      // A null parameter becomes default(TInput), so an int input receives 0 instead of failing
      // the unboxing cast. A non-null parameter of another type throws InvalidCastException.
      RelayCommand command = new RelayCommand(
        parameter => interaction.Execute(parameter != null ? (TInput)parameter : default(TInput)),
        parameter => interaction.CanExecute(parameter != null ? (TInput)parameter : default(TInput)));

      // The handler is attached to the interaction itself and stays attached for its lifetime.
      // Creating two commands for one interaction runs both handlers on every result.
      interaction.OnResult += resultaction;
      return command;
    }

    /// <summary>
    /// Creates, configures and returns an <see cref="ICommand"/> for the specified
    /// <see cref="IInteraction"/>.
    /// </summary>
    /// <typeparam name="TResult">The result type for the <see cref="IInteraction"/>.</typeparam>
    /// <param name="interaction">The <see cref="IInteraction"/> associated with the command.</param>
    /// <param name="resultaction">The event handler to handle the interaction's result.</param>
    /// <returns>A <see cref="RelayCommand"/> for the specified <see cref="IInteraction"/>.</returns>
    public static ICommand Create<TResult>(IInteraction<TResult> interaction, Action<TResult> resultaction)
    {
      // The command parameter is ignored, because this interaction takes no input.
      RelayCommand command = new RelayCommand(
        parameter => interaction.Execute(),
        parameter => interaction.CanExecute());

      interaction.OnResult += resultaction;
      return command;
    }

    /// <summary>
    /// Creates, configures and returns an <see cref="ICommand"/> for the specified
    /// <see cref="IInteraction"/>.
    /// </summary>
    /// <param name="interaction">The <see cref="IInteraction"/> associated with the command.</param>
    /// <returns>A <see cref="RelayCommand"/> for the specified <see cref="IInteraction"/>.</returns>
    public static ICommand Create(IInteraction interaction)
    {
      // This overload attaches no result handler, so any outcome has to be observed elsewhere.
      RelayCommand command = new RelayCommand(
        parameter => interaction.Execute(),
        parameter => interaction.CanExecute());

      return command;
    }
    #endregion
  }
}
