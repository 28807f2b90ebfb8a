using Galtarix.Cascade.XDoc;
using System.ComponentModel;
namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Document rejected event handler delegate.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">event args.</param>
    public delegate void DocumentRejectedEventHandler(object sender, DocumentRejectedEventArgs e);

    /// <summary>A document that is rejected or unrejected, with the reason; a handler may cancel the rejection.</summary>
    public class DocumentRejectedEventArgs : CancelEventArgs
    {
        public int GlobalIndex { get; set; }
        public CscXDocInfo XDocInfo { get; set; }
        public string RejectionReason { get; set; }
    }
}
