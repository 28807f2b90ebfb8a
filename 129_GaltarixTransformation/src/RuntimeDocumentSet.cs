using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation;
using Galtarix.Transformation.Interfaces;
using Galtarix.Transformation.Shared.FileExtensions;
using Galtarix.Transformation.SQLite;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Contains local and static methods used to work with document sets.
    /// </summary>
    public static class RuntimeDocumentSet
    {
        /// <summary>
        /// Get the number of documents within a certain document subset
        /// </summary>
        /// <param name="baseDir">The document set directory</param>
        /// <param name="documentSetType"> The document set backend type </param>
        /// <param name="subSetName"> The name of the subset if null all are included </param>
        /// <returns>The number of documents</returns>
        public static int GetDocumentCount(string baseDir, eDocumentSetType documentSetType, string subSetName)
        {
            // Every type other than InMemory is opened as an SQLite backend on the directory.
            if (documentSetType == eDocumentSetType.InMemory)
                throw new DocumentSetException(DocumentSetException_lng.CanNotLoadAnInMemoryBackend);

            // A relative path is resolved against the current directory at the moment of the call.
            baseDir = Path.GetFullPath(baseDir);
            IDocumentSetBackend documentSetBackend = new SqLiteBackend(baseDir, ParagraphDetectionParamsWrapper.Empty);

            return documentSetBackend.GetDocumentCount(subSetName);
        }

        /// <summary>
        /// Copy an existing document into a document set.
        /// </summary>
        /// <param name="docSetDir"> Path to destination document set. </param>
        /// <param name="newFilename"> Filename of document in document set. </param>
        /// <param name="xDoc"> The xdoc to copy. </param>
        /// <param name="dictionary"> The metadata to attach to the document. </param>
        /// <param name="subSetName"> An optional subset name. </param>
        /// <param name="uniqueFileIndex"> An increasing value for naming files consistently.
        /// supplied to a called supporting BatchHandler.  </param>
        /// <returns> The new increasing uniqueFileIndex value for the supplied base directory.
        /// from the processed document supplied </returns>
        public static int AddDocument(
            string docSetDir,
            string newFilename,
            CscXDocument xDoc, string subSetName,
            IDictionary<string,string> dictionary,
            int uniqueFileIndex = 0)
        {
            // Not sure why we need to copy the doc but we do, otherwise the outer loop crashes on the second page.
            var xDocCopy = new CscXDocumentClass();
            xDocCopy.LoadFromString(xDoc.SaveToString());
            // The file name is assigned explicitly so the copy keeps the source document's name.
            xDocCopy.FileName = xDoc.FileName;

            DocumentImporter.CopyXDocToDocumentSet(
                xDocCopy,
                newFilename,
                ImportOptions.eImageHandling.MergeIntoMultiTiff,
                filename =>
                {
                    // Ensure that no previous changes to newFilename gets overwritten
                    var expandedFilename = filename.Substring(0, filename.Length - FileExtension.XDocument.Default.Length);
                    var uniquifiedFilename = filename;
                    while (File.Exists(uniquifiedFilename))
                    {
                        // The counter is incremented before use, so an index of 4 first tries
                        // "_5", then "_6", and so on until no file with that name exists.
                        uniquifiedFilename = $"{expandedFilename}_{++uniqueFileIndex}{FileExtension.XDocument.Default}";
                    }

                    return uniquifiedFilename;
                });

            // We will now add the document to the document set.

            // Ensure the path is absolute.
            docSetDir = Path.GetFullPath(docSetDir);
            IDocumentSetBackend backend = new SqLiteBackend(docSetDir, ParagraphDetectionParamsWrapper.Empty);
            // The backend receives the copy, not the caller's document.
            backend.AddDocument(xDocCopy, subSetName, dictionary);
            // The copy is released only after the backend has finished with it.
            Marshal.ReleaseComObject(xDocCopy);
            // The index is unchanged if there was no name collision. Passing it back on the next
            // call continues the numbering.
            return uniqueFileIndex;
        }

        /// <summary>
        /// Gets a list of all defined DocumentSubSetNames
        /// </summary>
        /// <param name="docSetDir"></param>
        /// <returns></returns>
        public static IEnumerable<string> GetDocumentSubSetNames(string docSetDir)
        {
            var documentSetBackend = new SqLiteBackend(docSetDir, ParagraphDetectionParamsWrapper.Empty);
            return documentSetBackend.GetDocumentSubSetNames();
        }

    }
}
