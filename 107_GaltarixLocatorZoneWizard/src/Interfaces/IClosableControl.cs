namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// The ViewModel sets IsReadyToClose to true; the implementing control then closes itself.
    /// </summary>
    public interface IClosableControl 
    {
        /// <summary>
        /// Used by the ViewModel to indicate the IClosableControl implementation that it should be closed now.
        /// </summary>
        bool IsReadyToClose { get; set; }
    }
}
