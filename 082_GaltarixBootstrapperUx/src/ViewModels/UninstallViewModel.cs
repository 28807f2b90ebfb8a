/*
 * Prepares the uninstall screen: the constructor picks disclaimer and message texts according to
 * whether the manifest marks the bundle as a patch, and the two commands hand off to the root view
 * model's Uninstall and Cancel. The parameterless constructor leaves the texts and the root unset.
 */
using System.Windows.Input;

namespace Galtarix.Bootstrapper.Ux.ViewModels
{
  public class UninstallViewModel : PropertyNotifyBase
  {
    private readonly UxRootViewModel _uxRootViewModel;
    private ICommand _uninstallCommand;
    private ICommand _cancelCommand;

    public UninstallViewModel()
    {
    }

    public UninstallViewModel(UxRootViewModel parentViewModel)
    {
      _uxRootViewModel = parentViewModel;

      SetUninstallDisclaimer(parentViewModel);
      SetUninstallMessage(parentViewModel);
    }

    /// <summary>
    /// A patch bundle gets patch wording; any other bundle gets the full-product wording.
    /// </summary>
    private void SetUninstallDisclaimer(UxRootViewModel parentViewModel)
    {
      if (parentViewModel.Model.Manifest.UxBundleInfo.IsPatchBundle)
      {
        UninstallDisclaimer = Strings.UninstallViewModel_SetUninstallDisclaimer_You_have_chosen_to_uninstall_the_Galtarix_TotalAgility_Transformation_Designer_patch_;
      }
      else
      {
        UninstallDisclaimer = Strings.UninstallViewModel_SetUninstallDisclaimer_You_have_chosen_to_uninstall_Galtarix_TotalAgility_Transformation_Designer_;
      }
    }

    private void SetUninstallMessage(UxRootViewModel parentViewModel)
    {
      if (parentViewModel.Model.Manifest.UxBundleInfo.IsPatchBundle)
      {
        UninstallMessage = Strings.UninstallViewModel_SetUninstallMessage_Click_Uninstall_to_remove_the_Galtarix_TotalAgility_Transformation_Designer_Patch_from_this_computer_or_click_Cancel_to_return_to_the_previous_screen_;
      }
      else
      {
        UninstallMessage = Strings.UninstallViewModel_SetUninstallMessage_Click_Uninstall_to_remove_Galtarix_TotalAgility_Transformation_Designer_from_this_computer_or_click_Cancel_to_return_to_the_previous_screen_;
      }
    }

    /// <summary>
    /// Setting these later raises no PropertyChanged, so a bound view is not told of the change.
    /// </summary>
    public string UninstallDisclaimer { get; set; }

    public string UninstallMessage { get; set; }

    public ICommand UninstallCommand
    {
      // Created on first access and cached; CanExecute is always true.
      get { return _uninstallCommand ?? (_uninstallCommand = new RelayCommand(Uninstall, d => true)); }
    }

    public ICommand CancelCommand
    {
      get { return _cancelCommand ?? (_cancelCommand = new RelayCommand(Cancel, d => true)); }
    }

    private void Cancel(object obj)
    {
      _uxRootViewModel.Cancel();
    }

    /// <summary>
    /// All uninstall work is delegated to the root view model.
    /// </summary>
    private void Uninstall(object obj)
    {
      _uxRootViewModel.Uninstall();
    }
  }
}
