using System;
using System.Windows.Input;

namespace Galtarix.Shared.WPF
{
    /// <summary>
    /// A named command object: it runs the action it was made with (or its own Execute), and can execute unless
    /// its condition or a derived command says otherwise; WPF asks again whenever its command manager suggests a
    /// requery.
    /// </summary>
    public class BaseCommand : ICommand
    {
        private readonly Action<object> _execute;
        private readonly Predicate<object> _canExecute;

        protected BaseCommand()
        {
        }

        public BaseCommand(string name, Action<object> execute, Predicate<object> canExecute = null)
        {
            Name = name;
            _execute = execute;
            _canExecute = canExecute;
        }

        public event EventHandler CanExecuteChanged
        {
            add { CommandManager.RequerySuggested += value; }
            remove { CommandManager.RequerySuggested -= value; }
        }

        /// <summary>The name under which the command is known (to the ribbon's quick access tool bar).</summary>
        public string Name { get; }

        public virtual bool CanExecute(object parameter)
        {
            return _canExecute == null || _canExecute(parameter);
        }

        public virtual void Execute(object parameter)
        {
            _execute?.Invoke(parameter);
        }
    }
}
