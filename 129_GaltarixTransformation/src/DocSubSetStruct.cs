/*
 * Pairs a document subset with a collection observer in two independently settable properties, and
 * nothing links or checks the two.
 */
using Galtarix.Transformation.Interfaces;
using Galtarix.Shared.WPF;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation
{
    // ---------------------------------------------------------------------------
    public class DocSubSetStruct
    {
        // Public properties ------------
        public IDocumentSubSet      Subset { get; set; }
        public ICollectionObserver  CollectionObserver { get; set; }
    }
}
