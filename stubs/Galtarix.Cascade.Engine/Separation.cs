// Stand-in for the native document engine: the page moves of document separation (119's separation benchmark): pages
// of one document copied into another (InsertPages at a position, CopyPages at the end), with the source files that
// they show, and the project's separation of a document's pages. The engine's separation (its page classifiers judging
// where a document starts) is not rebuilt: no page is flagged as a split unless the document says so. Inserting a whole
// document's pages as a new document (InsertPages' last argument) flags its first page as a split and no other.
using System.Collections.Generic;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscXDocumentClass
    {
        public override void InsertPages(CscXDocument GxDoc, object Count, int Index, object PageCount, bool Arg5)
        {
            var copies = InsertPageCopies(As<CscXDocumentClass>(GxDoc), System.Convert.ToInt32(Count), Index, System.Convert.ToInt32(PageCount));
            if (!Arg5) return;
            for (int i = 0; i < copies.Count; i++) copies[i].Values["SplitPage"] = i == 0;
        }

        public override void CopyPages(CscXDocument XDoc, int Index, int Count) =>
            InsertPageCopies(As<CscXDocumentClass>(XDoc), CDoc.Pages.Count, Index, Count);

        /// <summary>Copies of a count of another document's pages from an index, inserted at a position; each shows its
        /// source file, which this document takes on where it has no file of that name.</summary>
        private List<CscCDocPageClass> InsertPageCopies(CscXDocumentClass source, int position, int index, int count)
        {
            var sourceFiles = ((CscCDocSourceFilesClass)source.CDoc.SourceFiles).Items;
            var sourcePages = ((CscCDocPagesClass)source.CDoc.Pages).Items;
            var files = (CscCDocSourceFilesClass)CDoc.SourceFiles;
            // This document's pages are made for the pages that it has, so that they stay beside those of its CDoc.
            var pages = (CscXDocPagesClass)Pages;
            var copies = new List<CscCDocPageClass>();
            for (int i = 0; i < count; i++)
            {
                var page = (CscCDocPageClass)sourcePages[index + i];
                var copy = new CscCDocPageClass();
                EngineFile.LoadFromString(copy, EngineFile.SaveToString(page));
                string fileName = page.SourceFileName;
                int fileIndex = files.Items.FindIndex(f => ((CscCDocSourceFile)f).FileName == fileName);
                if (fileIndex < 0)
                {
                    var file = new CscCDocSourceFileClass();
                    if (page.SourceFileIndex < sourceFiles.Count) EngineFile.LoadFromString(file, EngineFile.SaveToString((EngineObject)sourceFiles[page.SourceFileIndex]));
                    else file.Values["FileName"] = fileName;
                    files.AddItem(file, -1);
                    fileIndex = files.Items.Count - 1;
                }
                copy.Values["SourceFileIndex"] = copy.Values["IndexOfSourceFile"] = fileIndex;
                ((CscCDocPagesClass)CDoc.Pages).AddItem(copy, position + i);
                var xPage = new CscXDocPageClass();
                xPage.Values["Width"] = copy.Width;
                xPage.Values["XRes"] = copy.XRes;
                xPage.Values["YRes"] = copy.YRes;
                pages.AddItem(xPage, position + i);
                copies.Add(copy);
            }
            return copies;
        }
    }

    internal partial class CscProjectClass
    {
        /// <summary>The engine's separation is not rebuilt: the document keeps the split pages that it has.</summary>
        public override void SeparatePages(CscXDocument pXDoc)
        {
        }
    }
}
