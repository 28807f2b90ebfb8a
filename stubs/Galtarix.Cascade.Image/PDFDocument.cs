// Stand-in for the native engine's PDF document wrapper (Galtarix.Cascade.Image.PDFDocument: ICscPDFDocument,
// its coclass interface CscPDFDocument and CscPDFDocumentClass), which no file of the suite holds: only the
// members that callers use. There is no PDF renderer here: a file is loaded and unloaded, its pages are not drawn.
namespace Galtarix.Cascade.Image.PDFDocument
{
    using System;
    using System.IO;
    using System.Runtime.InteropServices;

    [ComImport, Guid("8FBD4A19-60A5-4659-9345-F1701DEE363A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscPDFDocument
    {
        [DispId(2)]
        void Load([MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(3)]
        void Unload();

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageAsThumbnail(int lPageIndex, int MaxThumbnailWidth, int MaxThumbnailHeight);
    }

    [ComImport, Guid("6E2EE094-F0DF-47DB-B43C-C12415BADA02"), CoClass(typeof(CscPDFDocumentClass))]
    public interface CscPDFDocument : ICscPDFDocument
    {
    }

    public class CscPDFDocumentClass : CscPDFDocument
    {
        private string fileName;

        public virtual void Load(string FileName)
        {
            if (!File.Exists(FileName)) throw new FileNotFoundException("The PDF file does not exist.", FileName);
            fileName = FileName;
        }

        public virtual void Unload() => fileName = null;

        /// <summary>Pages are not rendered here (no PDF engine): asking for one fails.</summary>
        public virtual ICscImage GetImageAsThumbnail(int lPageIndex, int MaxThumbnailWidth, int MaxThumbnailHeight)
        {
            if (fileName == null) throw new InvalidOperationException("No PDF document is loaded.");
            throw new NotSupportedException("PDF pages are not rendered: the PDF engine is not here.");
        }
    }
}
