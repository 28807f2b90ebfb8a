/*
 * Exposes Repair and Cancel commands that forward to the root view model's Repair and Cancel; each
 * command is created on first access, cached and always executable.
 */
using System.Windows.Input;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public class RepairViewModel : PropertyNotifyBase
  {
    private readonly UxRootViewModel _uxRootViewModel;
    private ICommand _repairCommand;
    private ICommand _cancelCommand;

    public RepairViewModel()
    {
    }

    public RepairViewModel(UxRootViewModel parentViewModel)
    {
      _uxRootViewModel = parentViewModel;
    }

    public ICommand RepairCommand
    {
      // The d => true predicate makes CanExecute always true.
      get { return _repairCommand ?? (_repairCommand = new RelayCommand(Repair, d => true)); }
    }

    public ICommand CancelCommand
    {
      get { return _cancelCommand ?? (_cancelCommand = new RelayCommand(Cancel, d => true)); }
    }

    private void Repair(object obj)
    {
      _uxRootViewModel.Repair();
    }

    private void Cancel(object obj)
    {
      _uxRootViewModel.Cancel();
    }
  }
}
