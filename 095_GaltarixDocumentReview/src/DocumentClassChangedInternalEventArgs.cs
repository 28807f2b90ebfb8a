using System.ComponentModel;
using Galtarix.DocumentReview.Classes;

namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Document Review Galtarix Cascade UI Pack specific event handler, which is using DocumentClassChangedInternalEventArgs.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">event args.</param>
    public delegate void DocumentClassChangedInternalEventHandler(object sender, DocumentClassChangedInternalEventArgs e);

    /// <summary>The class that the operator chose for a document in the tree; a handler may cancel the change.</summary>
    public class DocumentClassChangedInternalEventArgs : CancelEventArgs
    {
        public string NewClassName { get; set; }
    }
}
