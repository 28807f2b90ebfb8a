namespace Galtarix.ProjectBuilder.Core
{
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;
    using Galtarix.Transformation.Interfaces;

    /// <summary>
    /// The document of the designer as the locator dialogs take it: a document node whose XDoc
    /// representation holds the document's XDocument.
    /// </summary>
    public static class Tools
    {
        public static CscDocNode ConvertXDocToDocNode(CscXDocument xDocument)
        {
            var xDocNode = new CscXDocNodeClass();
            xDocNode.XDoc = xDocument;
            xDocNode.SetFileName(xDocument.FileName, CscXDocNodeFileType.CscXDocNodeSfnet);
            xDocNode.DeleteFieldsOnLoad = false;

            var docNode = new CscDocNodeClass();
            docNode.Representations.Append((CscRepresentation)xDocNode);
            return docNode;
        }

        /// <summary>The document node of the document; null where there is no document.</summary>
        public static CscDocNode ConvertDocumentToDocNode(IDocument document)
        {
            return document == null ? null : ConvertXDocToDocNode(document.XDocument);
        }
    }
}
