using System.Collections.Generic;

namespace Galtarix.Correction
{
    /// <summary>
    /// A validation that spans several fields of a document, with the pairs of the fields that it checks. The
    /// list of pairs keeps them (DocumentFieldPairs.MultiFieldValidations).
    /// </summary>
    public class MultiFieldValidation
    {
        private readonly List<DocumentFieldPair> _fields = new List<DocumentFieldPair>();

        public string Name { get; set; }

        public List<DocumentFieldPair> Fields { get { return _fields; } }
    }
}
