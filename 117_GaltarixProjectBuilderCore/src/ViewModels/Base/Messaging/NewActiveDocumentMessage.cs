namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging
{
    using Galtarix.Transformation.Interfaces;

    /// <summary>
    /// Tells that another document became the active one (the document that the viewer shows).
    /// </summary>
    public class NewActiveDocumentMessage : MessageBase
    {
        public NewActiveDocumentMessage(IDocument document)
        {
            Document = document;
        }

        public IDocument Document { get; }
    }
}
