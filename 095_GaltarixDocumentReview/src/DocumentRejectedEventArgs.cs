namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Document rejected event handler delegate.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">event args.</param>
    public delegate void DocumentRejectedEventHandler(object sender, DocumentRejectedEventArgs e);
}
