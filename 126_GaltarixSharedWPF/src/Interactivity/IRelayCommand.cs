/*
 * Extends ICommand with settable callbacks to run before and after execution.
 */
using System;
using System.Windows.Input;

namespace Galtarix.Shared.WPF.Interactivity
{
  public interface IRelayCommand : ICommand
  {
    Func<object, bool> BeforeExecute { get; set; }

    Action<object> AfterExecute { get; set; }
  }
}
