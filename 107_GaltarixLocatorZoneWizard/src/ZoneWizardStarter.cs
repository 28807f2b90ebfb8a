using System;
using System.Windows;
using System.Windows.Data;
using System.Windows.Interop;
using Galtarix.Locator.ZoneWizard.DataSource;
using Galtarix.Locator.ZoneWizard.Interfaces;
using Galtarix.Locator.ZoneWizard.UserControls;

namespace Galtarix.Locator.ZoneWizard
{
  /// <summary>
  /// Opens the zone wizard over the zone locator's dialog (103): the zones that the user accepts go to the zone creator.
  /// </summary>
  public static class ZoneWizardStarter
  {
    /// <summary>
    /// Shows the wizard as a modal dialog owned by the given window and returns when it is closed.
    /// </summary>
    /// <param name="dataSource">The reference and sample documents and the locator's existing zones.</param>
    /// <param name="zoneCreator">Takes the accepted zones.</param>
    /// <param name="ownerHandle">The window handle of the calling dialog.</param>
    /// <param name="helpAction">Shows the help topic of a context id.</param>
    public static void Startup(IZoneWizardDataSource dataSource, IZoneCreator zoneCreator, IntPtr ownerHandle, Action<int> helpAction)
    {
      // The wizard's busy cursor runs on the WPF application's dispatcher, which a WinForms host does not create.
      if (Application.Current == null)
      {
        new Application { ShutdownMode = ShutdownMode.OnExplicitShutdown };
      }

      var viewModel = new ZoneWizardViewModel(dataSource, zoneCreator, helpAction);
      var view = new ZoneWizardView { DataContext = viewModel };
      // The view model closes the dialog by setting IsReadyToClose.
      BindingOperations.SetBinding(view, DialogCloser.DialogResultProperty, new Binding("IsReadyToClose"));

      var dialog = new ZoneWizardDialog { Content = view };
      new WindowInteropHelper(dialog).Owner = ownerHandle;
      dialog.ShowDialog();
    }
  }
}
