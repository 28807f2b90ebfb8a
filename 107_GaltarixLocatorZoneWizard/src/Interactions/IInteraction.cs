namespace Galtarix.Locator.ZoneWizard.Interactions
{
    /// <summary>
    /// Interaction interface to decouple user interaction from execution because in sw-pattern (of a stateless UI) view and viewmodel go hand in hand, one should not directly depend only on the other. 
    /// </summary>
    public interface IInteraction
    {
        /// <summary>
        /// The execute handler for this interaction.
        /// </summary>
        void Execute();

        /// <summary>
        /// The can execute handler for this interaction.
        /// </summary>
        /// <returns></returns>
        bool CanExecute();
    }
}
