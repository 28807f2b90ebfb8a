/*
 * Records zone actions on two stacks for undo and redo. Each entry holds an undo action, a redo
 * action, the zones they act on and an optional second zone set that gets the opposite action.
 * Undo moves an entry to the redo stack and Redo moves it back, while Add clears the redo stack.
 * IsBusy is true only while an action runs.
 */
using System.Collections.Generic;
using System.Linq;
using Galtarix.Locator.ZoneWizard.Interfaces;

namespace Galtarix.Locator.ZoneWizard
{
  public class UndoStack : IUndo
  {
    /// <summary>
    /// An entry of the undo and redo stacks.
    /// </summary>
    private class UndoItem
    {
      public readonly System.Action<IEnumerable<Zone>> UndoAction;
      public readonly System.Action<IEnumerable<Zone>> RedoAction;
      public readonly IEnumerable<Zone> Zones;
      public readonly IEnumerable<Zone> UnZones;

      public UndoItem(System.Action<IEnumerable<Zone>> undoAction, System.Action<IEnumerable<Zone>> redoAction, IEnumerable<Zone> zones, IEnumerable<Zone> unZones = null)
      {
        UndoAction = undoAction;
        RedoAction = redoAction;
        Zones = zones;
        UnZones = unZones;
      }
    }

    private readonly Stack<UndoItem> _undoItems = new Stack<UndoItem>();
    private readonly Stack<UndoItem> _redoItems = new Stack<UndoItem>();

    public UndoStack()
    {
      IsBusy = false;
    }

    public void Undo()
    {
      if (Undoable() == false)
      {
        return;
      }

      IsBusy = true;
      var item = _undoItems.Pop();
      item.UndoAction(item.Zones);

      // Example: with A added and B removed, undo deselects A here and then reselects B.
      if (item.UnZones != null)
      {
        item.RedoAction(item.UnZones);
      }

      _redoItems.Push(item);
      IsBusy = false;
    }

    public bool Undoable()
    {
      return _undoItems.Count > 0;
    }

    public void Redo()
    {
      if (Redoable() == false)
      {
        return;
      }

      IsBusy = true;
      var item = _redoItems.Pop();

      // Redo runs the steps in the reverse order of Undo: the undo action on UnZones first, then
      // the redo action on Zones.
      if (item.UnZones != null)
      {
        item.UndoAction(item.UnZones);
      }

      item.RedoAction(item.Zones);
      _undoItems.Push(item);

      IsBusy = false;
    }

    public bool Redoable()
    {
      return _redoItems.Count > 0;
    }

    public void Add(System.Action<IEnumerable<Zone>> undoAction, System.Action<IEnumerable<Zone>> redoAction, IList<Zone> zones, IList<Zone> unZones = null)
    {
      _undoItems.Push(new UndoItem(undoAction, redoAction, zones, unZones));
      // A new entry makes the redo history obsolete.
      _redoItems.Clear();
    }

    public void Perform(System.Action<IEnumerable<Zone>> mainAction, System.Action<IEnumerable<Zone>> undoAction, IList<Zone> zones)
    {
      // An empty list records nothing.
      if (zones.Any() == false)
      {
        return;
      }

      IsBusy = true;
      mainAction(zones);
      // The main action is stored as the redo action, so Redo repeats it on the same zones.
      Add(undoAction, mainAction, zones);
      IsBusy = false;
    }

    public void Clear()
    {
      _undoItems.Clear();
      _redoItems.Clear();
    }

    public bool IsBusy { get; private set; }
  }
}
