using System;
using System.Windows.Input;

namespace Galtarix.Shared.WPF.Interactivity
{
  /// <summary>
  /// A command that hands Execute and CanExecute to delegates. BeforeExecute may stop the
  /// execution; AfterExecute runs after it. WPF asks CanExecute again whenever its command manager
  /// suggests a requery.
  /// </summary>
  public class RelayCommand : IRelayCommand
  {
    private readonly Action<object> _execute;
    private readonly Predicate<object> _canExecute;

    public RelayCommand(Action<object> execute, Predicate<object> canExecute = null)
    {
      _execute = execute ?? throw new ArgumentNullException(nameof(execute));
      _canExecute = canExecute;
    }

    public Func<object, bool> BeforeExecute { get; set; }

    public Action<object> AfterExecute { get; set; }

    public event EventHandler CanExecuteChanged
    {
      add { CommandManager.RequerySuggested += value; }
      remove { CommandManager.RequerySuggested -= value; }
    }

    public bool CanExecute(object parameter)
    {
      return _canExecute == null || _canExecute(parameter);
    }

    public void Execute(object parameter)
    {
      if (BeforeExecute != null && !BeforeExecute(parameter))
      {
        return;
      }

      _execute(parameter);
      AfterExecute?.Invoke(parameter);
    }
  }
}
