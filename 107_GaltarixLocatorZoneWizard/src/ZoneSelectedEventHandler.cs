namespace Galtarix.Locator.ZoneWizard
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using System.Windows.Controls;
  using System.Windows.Input;

  using Galtarix.Locator.ZoneWizard.Interactions;
  using Galtarix.Locator.ZoneWizard.Interfaces;

  /// <summary>
  /// Provides the implementation for updating the selected collection with removed or added zones of a MultiSelect control.
  /// </summary>
  public class ZoneSelectedEventHandler : ICommand
  {
    #region Constructor
    public ZoneSelectedEventHandler(IUndo undoStack)
    {
      _undoStack = undoStack;
    }
    #endregion

    #region ICommand Methods

    /// <summary>
    /// Handles the <code>SelectionChanged</code> of a MultiSelect control.
    /// </summary>
    /// <param name="parameter">A <see cref="SelectionChangedEventArgs"/> containing the <code>RemovedItems</code> and <code>AddedItems</code>.</param>
    public void Execute(object parameter)
    {
      if (_undoStack.IsBusy)
      {
        // If manipulating zones from the undo stack, do not add this to the undo stack also
        return;
      }

      // Parameters other than SelectionChangedEventArgs are ignored. Items that are not Zone are
      // filtered out of both lists.
      var e = parameter as SelectionChangedEventArgs;
      if (e != null)
      {
        List<Zone> removed = e.RemovedItems.OfType<Zone>().ToList();
        List<Zone> added = e.AddedItems.OfType<Zone>().ToList();

        if (added.Count > 0 || removed.Count > 0)
        {
          // Added zones become the entry's Zones and removed zones its UnZones. Undo therefore
          // deselects what was added and reselects what was removed. A change touching only
          // non-zone items records nothing.
          _undoStack.Add(ZoneManipulation.DeselectZones, ZoneManipulation.SelectZones, added, removed);
        }
      }
    }

    /// <summary>
    /// Returns <code>true</code> that the command can execute.
    /// </summary>
    /// <param name="parameter">Not used.</param>
    /// <returns>True because the command can always execute.</returns>
    public bool CanExecute(object parameter)
    {
      return true;
    }

    /// <summary>
    /// Occurs when changes occur that affect whether the command should execute.
    /// </summary>
    public event EventHandler CanExecuteChanged;
    #endregion

    private readonly IUndo _undoStack;
  }
}
