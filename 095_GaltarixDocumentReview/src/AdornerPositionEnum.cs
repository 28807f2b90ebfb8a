namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Defines an Enum for different adorner positions used in MultipageExcludePageAdorner.
    /// </summary>
    public enum AdornerPositionEnum
    {
        /// <summary>
        /// These values order the adorner sides; they are not flags and cannot be combined.
        /// </summary>
        AdornerPositionLeft,
        AdornerPositionRight,
        AdornerPositionTop,
        AdornerPositionBottom
    }
}
