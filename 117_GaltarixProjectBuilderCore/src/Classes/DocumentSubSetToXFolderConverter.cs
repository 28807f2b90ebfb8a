namespace Galtarix.ProjectBuilder.Core.Classes
{
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;
    using Galtarix.Transformation;
    using Galtarix.Transformation.Interfaces;

    /// <summary>
    /// The documents of a document subset as the engine's folder of documents (the batch that a
    /// benchmark of 119 runs on): with the subset's folders, or all documents in one folder.
    /// </summary>
    public class DocumentSubSetToXFolderConverter
    {
        public DocumentSubSetToXFolderConverter(CscProject project)
        {
            Project = project;
        }

        /// <summary>The project whose documents are converted.</summary>
        public CscProject Project { get; }

        /// <summary>The subset's folder tree, each folder with its documents.</summary>
        public CscXFolder ToXFolder(IDocumentSubSet subSet)
        {
            return ToXFolder(subSet.RootFolder);
        }

        /// <summary>All documents of the subset, in its order, in one folder.</summary>
        public CscXFolder ToFlatXFolder(IDocumentSubSet subSet)
        {
            var xFolder = new CscXFolder();
            foreach (IDocument document in subSet.Documents)
            {
                xFolder.DocInfos.AddByXDoc(document.XDocument);
            }

            return xFolder;
        }

        private static CscXFolder ToXFolder(FolderInfo folder)
        {
            var xFolder = new CscXFolder();
            foreach (IDocument document in folder.Documents)
            {
                xFolder.DocInfos.AddByXDoc(document.XDocument);
            }

            foreach (FolderInfo subFolder in folder.SubFolders)
            {
                xFolder.Folders.Add(ToXFolder(subFolder));
            }

            return xFolder;
        }
    }
}
