namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging
{
    using Galtarix.Cascade.XDoc;
    using Galtarix.Transformation.Interfaces;

    /// <summary>
    /// Asks the viewer to show a document again; -1 for the page or field index leaves it as it is,
    /// a colour conversion shows the page converted (in black and white).
    /// </summary>
    public class DocumentRefreshMessage : MessageBase
    {
        public DocumentRefreshMessage(IDocument document, int pageIndex, int fieldIndex, ICscColorConversion colorConversion, bool reload)
        {
            Document = document;
            PageIndex = pageIndex;
            FieldIndex = fieldIndex;
            ColorConversion = colorConversion;
            Reload = reload;
        }

        public IDocument Document { get; }

        public int PageIndex { get; }

        public int FieldIndex { get; }

        public ICscColorConversion ColorConversion { get; }

        public bool Reload { get; }
    }
}
