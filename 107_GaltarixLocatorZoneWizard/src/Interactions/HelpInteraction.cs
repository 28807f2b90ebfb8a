/*
 * Opens help by passing a fixed context identifier to the supplied help action. It can always run.
 */
using System;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class HelpInteraction : IInteraction
    {
        private const int HELP_CONTEXT_ID = 1212;

        private readonly Action<int> _helpAction;

        public HelpInteraction(Action<int> helpAction)
        {
            _helpAction = helpAction;
        }

        public void Execute()
        {
            _helpAction(HELP_CONTEXT_ID);
        }

        public bool CanExecute()
        {
            return true;
        }
    }
}
