namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Merging two documents into one.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">Details of which documents, and whether it was complete or partial.</param>
    public delegate void MergeToPreviousEventHandler(object sender, MergeToPreviousEventArgs e);

    /// <summary>The operator asks to merge the selected document into the one before it.</summary>
    public class MergeToPreviousEventArgs : System.EventArgs
    {
    }
}
