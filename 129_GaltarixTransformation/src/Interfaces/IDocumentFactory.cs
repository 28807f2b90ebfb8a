namespace Galtarix.Transformation.Interfaces
{
    /// <summary>
    /// Document factory provides the interface to instantiate a document object
    /// </summary>
    public interface IDocumentFactory
    {

        #region Methods

        /// <summary>
        /// Fetches the document for a global id, creating it when needed.
        /// </summary>
        Document FetchCreateDocumentById(long globalDocId);

        #endregion
    }
}
