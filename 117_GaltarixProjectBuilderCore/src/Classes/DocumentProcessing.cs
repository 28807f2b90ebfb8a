namespace Galtarix.ProjectBuilder.Core.Classes
{
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;

    /// <summary>
    /// Processing of single documents with the open project (the extraction that a benchmark of
    /// 119 asks its host for).
    /// </summary>
    public class DocumentProcessing
    {
        private readonly CscProject _project;

        public DocumentProcessing(CscProject project)
        {
            _project = project;
        }

        /// <summary>
        /// Extracts the document with the class given, else with the default class, else with the
        /// project class (as the Windows Forms designer extracts a document): the pages are marked
        /// for OCR first.
        /// </summary>
        public void ExtractDocument(CscXDocument xDocument, CscClass extractionClass, CscClass defaultClass)
        {
            var cscClass = extractionClass ?? defaultClass ?? _project.RootClass;
            cscClass.MarkPagesForOCR(xDocument);
            cscClass.Extract(xDocument);
        }
    }
}
