namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging
{
    using Galtarix.Transformation.Interfaces;

    /// <summary>
    /// Asks the viewer to show a document again; -1 for the page or field index leaves it as it is.
    /// </summary>
    public class DocumentRefreshMessage : MessageBase
    {
        public DocumentRefreshMessage(IDocument document, int pageIndex, int fieldIndex, string fieldName, bool reload)
        {
            Document = document;
            PageIndex = pageIndex;
            FieldIndex = fieldIndex;
            FieldName = fieldName;
            Reload = reload;
        }

        public IDocument Document { get; }

        public int PageIndex { get; }

        public int FieldIndex { get; }

        public string FieldName { get; }

        public bool Reload { get; }
    }
}
