namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Separating one page from a document.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">page+document details.</param>
    public delegate void SplitBeforeCurrentPageEventHandler(object sender, SplitBeforeCurrentPageEventArgs e);

    /// <summary>The operator asks to split the selected document before its current page.</summary>
    public class SplitBeforeCurrentPageEventArgs : System.EventArgs
    {
    }
}
