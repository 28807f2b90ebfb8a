namespace Galtarix.Locator.ZoneWizard
{
  using System;
  using System.Collections.Generic;
  using System.Windows;
  using System.Windows.Input;

  using Galtarix.Locator.ZoneWizard.Interactions;
  using Galtarix.Shared.WPF.Classes;
  using Galtarix.Shared.WPF.Services;

  /// <summary>
  /// Command that detects the zones of a page and applies the zone margins.
  /// </summary>
  public class DetectZonesCommand : ICommand
  {
    #region private members

    /// <summary>
    /// Execute runs these three commands in field order, all for the same page.
    /// </summary>
    private readonly ICommand _detectZonesInteraction;
    private readonly ICommand _applyTextZoneMargin;
    private readonly ICommand _applyOmrZoneMargin;
    private Func<IEnumerable<Zone>> _currentPageZones;

    /// <summary>
    /// Initializes a new instance of the <see cref="DetectZonesCommand"/> class.
    /// </summary>
    /// <param name="detectZonesInteraction">The interaction fired by the current command.</param>
    /// <param name="applyTextZoneMarginInteraction">The interaction fired by the current command.</param>
    /// <param name="applyOmrZoneMarginInteraction">The interaction fired by the current command.</param>
    /// <param name="currentPageZones">A function that returns the current page zones.</param>
    public DetectZonesCommand(Func<IEnumerable<Zone>> currentPageZones, ICommand detectZonesInteraction, ICommand applyTextZoneMarginInteraction, ICommand applyOmrZoneMarginInteraction)
    {
      _currentPageZones = currentPageZones;
      _detectZonesInteraction = detectZonesInteraction;
      _applyTextZoneMargin = applyTextZoneMarginInteraction;
      _applyOmrZoneMargin = applyOmrZoneMarginInteraction;
    }
    #endregion

    #region ICommand Methods

    /// <summary>
    /// Detects the zones of the page and applies the text and OMR zone margins.
    /// </summary>
    /// <param name="pageIndex">The index of the page.</param>
    public void Execute(object pageIndex)
    {
      // With no page index nothing runs. A parameter that is not a boxed int throws
      // InvalidCastException at the casts below.
      if (pageIndex == null)
      {
        return;
      }

      bool hasSelected = false;

      // The local is only set if the interaction raises OnResult before Execute returns. If it
      // does not, hasSelected stays false and no warning appears.
      var hasSelectedInteraction = new HasSelectedZonesInteraction(_currentPageZones);
      hasSelectedInteraction.OnResult += answer => hasSelected = answer;
      hasSelectedInteraction.Execute();

      if (hasSelected == true)
      {
        var messageService = ServiceLocator.GetService<IBaseDialogService>();

        // If no dialog service is registered, detection goes ahead without asking.
        if (messageService != null)
        {
          var retVal = messageService.ShowMessageBox(
          ZoneWizardView_lng.DetectZonesCommand_ThereAreSelectedZones_DoYouWantToContinue,
          MessageBoxButton.OKCancel,
          MessageBoxImage.Question);

          // Any answer other than Cancel lets detection replace the current zones.
          if (retVal == MessageBoxResult.Cancel)
          {
            return;
          }
        }
      }

      // Detection runs first, then the text margin, then the OMR margin.
      _detectZonesInteraction.Execute((int)pageIndex);
      _applyTextZoneMargin.Execute((int)pageIndex);
      _applyOmrZoneMargin.Execute((int)pageIndex);
    }

    /// <summary>
    /// Indicates whether the zones of the page can be detected.
    /// </summary>
    /// <param name="pageIndex">The index of the page.</param>
    /// <returns><code>true</code> if current page supports execute otherwise <code>false</code>.</returns>
    public bool CanExecute(object pageIndex)
    {
      // A null index is checked as page 0, so the command can report enabled before a page is
      // bound. Execute then does nothing for that null.
      return _detectZonesInteraction.CanExecute((int)(pageIndex ?? 0));
    }

    /// <summary>
    /// Occurs when changes occur that affect whether the command should execute.
    /// </summary>
    public event EventHandler CanExecuteChanged;
    #endregion
  }
}
