using Galtarix.Cascade.XDoc;
using System.ComponentModel;
namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Deletion of a single page.
    /// </summary>
    /// <param name="sender">sender.</param>
    /// <param name="e">page deletion parameters.</param>
    public delegate void DeletePageEventHandler(object sender, DeletePageEventArgs e);

    /// <summary>The page of a document that is deleted (or was); a handler before the deletion may cancel it.</summary>
    public class DeletePageEventArgs : CancelEventArgs
    {
        public CscXDocInfo XDocInfo { get; set; }
        public int GlobalIndex { get; set; }
        public int PageIndex { get; set; }
    }
}
