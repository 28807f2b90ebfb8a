namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Separating one page from a document.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">page+document details.</param>
    public delegate void SplitBeforeCurrentPageEventHandler(object sender, SplitBeforeCurrentPageEventArgs e);
}
