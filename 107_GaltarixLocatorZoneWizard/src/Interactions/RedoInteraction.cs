/*
 * Redoes the most recently undone step on the shared undo stack. It is enabled only while the
 * stack reports something redoable.
 */
using Galtarix.Locator.ZoneWizard.Interfaces;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class RedoInteraction : IInteraction
    {
        private readonly IUndo _undoStack;

        public RedoInteraction(IUndo undoStack)
        {
            _undoStack = undoStack;
        }

        public void Execute()
        {
            _undoStack.Redo();
        }

        public bool CanExecute()
        {
            return _undoStack.Redoable();
        }
    }
}
