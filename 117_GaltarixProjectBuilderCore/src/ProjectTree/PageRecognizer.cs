namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The page recognition profile node that the OCR commands of the document views take as
    /// their data context (see DocumentSetUI's ConverterInputToOcrCommandOptionsConverter).
    /// </summary>
    public class PageRecognizer : Node
    {
        public PageRecognizer(string name)
            : base(name)
        {
        }
    }
}
