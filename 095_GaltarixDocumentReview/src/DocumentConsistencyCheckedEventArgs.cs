namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Raised when the document is consistency checked.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">event args.</param>
    public delegate void DocumentConsistencyCheckedEventHandler(object sender, DocumentConsistencyCheckedEventArgs e);
}
