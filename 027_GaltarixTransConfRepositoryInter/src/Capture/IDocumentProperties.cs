namespace Galtarix.TransConf.Repository.Interface.Capture
{
    /// <summary>
    /// This interface represents the properties associated to a runtime document.
    /// </summary>
    public interface IDocumentProperties
    {
        /// <summary>
        /// this defines if the document state is valid.
        /// </summary>
        bool IsValid { get; }

        /// <summary>
        /// True if a document class association is made with confidence
        /// </summary>
        bool ClassificationConfident { get; }

        /// <summary>
        /// Number of pages in the document
        /// </summary>
        int NoOfPages { get; }
    }
}
