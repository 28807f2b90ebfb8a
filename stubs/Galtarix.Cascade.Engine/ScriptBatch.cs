// Stand-in for the native document engine: the edits of a batch's documents that the project's script batch
// (Galtarix.Cascade.Project.CscScriptBatchClass) makes for the batch editing: a document split after a page (the
// pages after it become a new document right after it in its folder, with a file of its own beside the first's) and
// a page deleted; and the global index of a document and of a folder in their batch (documents of a folder before
// those of its sub-folders; the root folder is -1).
using System;
using System.IO;
using System.Linq;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscScriptBatchClass
    {
        public override void SplitDocumentAfterPage(CscXDocInfo pXDocInfo, int PageIndex)
        {
            var info = As<CscXDocInfoClass>(pXDocInfo);
            var document = As<CscXDocumentClass>(info.XDocument);
            var sources = ((CscCDocPagesClass)document.CDoc.Pages).Items;
            if (PageIndex < 0 || PageIndex >= sources.Count - 1)
                throw new ArgumentOutOfRangeException("PageIndex", PageIndex, "The document has no pages after this one");

            var created = new CscXDocumentClass();
            foreach (CscCDocPageClass page in sources.Skip(PageIndex + 1).ToList())
            {
                string file = page.SourceFileName;
                var files = (CscCDocSourceFilesClass)created.CDoc.SourceFiles;
                int fileIndex = files.Items.Cast<CscCDocSourceFile>().ToList().FindIndex(f => f.FileName == file);
                if (fileIndex < 0)
                {
                    var source = new CscCDocSourceFileClass();
                    source.Values["FileName"] = file;
                    source.Values["FileType"] = "TIFF";
                    files.AddItem(source, -1);
                    fileIndex = files.Items.Count - 1;
                }
                page.Values["SourceFileIndex"] = fileIndex;
                page.Values["IndexOfSourceFile"] = fileIndex;
                sources.Remove(page);
                page.Owner = null;
                ((CscCDocPagesClass)created.CDoc.Pages).AddItem(page, -1);
            }
            RemovePagesAfter(document, PageIndex + 1);
            created.Values["FileName"] = NewFileName(document.FileName);

            var folder = (CscXFolderClass)info.ParentFolder;
            ((CscXDocInfosClass)folder.DocInfos).InsertByXDoc(created, info.IndexInFolder + 1);
        }

        public override void DeletePage(CscXDocInfo pXDocInfo, int PageIndex)
        {
            var document = As<CscXDocumentClass>(pXDocInfo.XDocument);
            var sources = ((CscCDocPagesClass)document.CDoc.Pages).Items;
            if (PageIndex < 0 || PageIndex >= sources.Count)
                throw new ArgumentOutOfRangeException("PageIndex", PageIndex, "The document has no such page");
            sources.RemoveAt(PageIndex);
            var pages = ((CscXDocPagesClass)document.Pages).Items;
            if (PageIndex < pages.Count) pages.RemoveAt(PageIndex);
        }

        /// <summary>The document's pages (as made from its source pages) up to a count.</summary>
        private static void RemovePagesAfter(CscXDocumentClass document, int count)
        {
            object made;
            if (!document.Values.TryGetValue("Pages", out made)) return;
            var pages = ((CscXDocPagesClass)made).Items;
            if (pages.Count > count) pages.RemoveRange(count, pages.Count - count);
        }

        /// <summary>A file name beside the given one that no file has (none where the first has none).</summary>
        private static string NewFileName(string fileName)
        {
            if (string.IsNullOrEmpty(fileName)) return string.Empty;
            string folder = Path.GetDirectoryName(fileName), name = Path.GetFileNameWithoutExtension(fileName), extension = Path.GetExtension(fileName);
            for (int i = 1; ; i++)
            {
                string candidate = Path.Combine(folder, name + "_" + i + extension);
                if (!File.Exists(candidate)) return candidate;
            }
        }
    }

    internal partial class CscXDocInfoClass
    {
        public override int GlobalIndex
        {
            get
            {
                var root = GetRootFolder() as CscXFolderClass;
                return root == null ? IndexInFolder : root.AllDocuments().ToList().IndexOf(this);
            }
        }
    }

    internal partial class CscXFolderClass
    {
        public override int GlobalIndex
        {
            get
            {
                var root = GetRootFolder() as CscXFolderClass;
                return root == null || root == this ? -1 : root.AllFolders().Skip(1).ToList().IndexOf(this);
            }
        }
    }
}
