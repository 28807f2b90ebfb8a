using System;
using System.Windows.Input;

namespace Galtarix.Shared.WPF
{
    /// <summary>
    /// Base of a command object: it can execute unless it says otherwise, and WPF asks again whenever its command
    /// manager suggests a requery.
    /// </summary>
    public abstract class BaseCommand : ICommand
    {
        public event EventHandler CanExecuteChanged
        {
            add { CommandManager.RequerySuggested += value; }
            remove { CommandManager.RequerySuggested -= value; }
        }

        public virtual bool CanExecute(object parameter)
        {
            return true;
        }

        public abstract void Execute(object parameter);
    }
}
