namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Raised when the document is consistency checked.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">event args.</param>
    public delegate void DocumentConsistencyCheckedEventHandler(object sender, DocumentConsistencyCheckedEventArgs e);

    /// <summary>What the module did with a document whose consistency the review checked.</summary>
    public class DocumentConsistencyCheckedEventArgs : System.EventArgs
    {
        public bool IsDocConsistencyChecked { get; set; }
        public bool IsRejectedAndClosed { get; set; }
        public int LastSelectedDocGlobalIndex { get; set; }
        public bool MustRefreshDocument { get; set; }
    }
}
