/*
 * Undoes the most recent step on the shared undo stack. It is enabled only while the stack reports
 * something undoable.
 */
using Galtarix.Locator.ZoneWizard.Interfaces;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class UndoInteraction : IInteraction
    {
        private readonly IUndo _undoStack;

        public UndoInteraction(IUndo undoStack)
        {
            _undoStack = undoStack;
        }

        public void Execute()
        {
            _undoStack.Undo();
        }

        public bool CanExecute()
        {
            return _undoStack.Undoable();
        }
    }

}
