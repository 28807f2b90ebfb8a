namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Deletion of a single page.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">page deletion parameters.</param>
    public delegate void DeletePageEventHandler(object sender, DeletePageEventArgs e);
}
