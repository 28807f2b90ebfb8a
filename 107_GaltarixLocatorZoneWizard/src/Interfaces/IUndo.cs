/*
 * Declares undo and redo over zone lists, where every action takes an IEnumerable<Zone>. Add pairs
 * an undo action with a redo action for a zone list and an optional second list, while Perform
 * pairs a main action with an undo action.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// Provides undo-/redo-functionality to derived classes.
    /// </summary>
    public interface IUndo
    {
        void Undo();

        bool Undoable();

        void Redo();

        bool Redoable();

        void Add(Action<IEnumerable<Zone>> undoAction, Action<IEnumerable<Zone>> redoAction, IList<Zone> zones, IList<Zone> unZones = null);

        void Perform(Action<IEnumerable<Zone>> mainAction, Action<IEnumerable<Zone>> undoAction, IList<Zone> zones);

        void Clear();

        bool IsBusy { get; }
    }
}
