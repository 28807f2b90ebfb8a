// Stand-in for the native engine's PDF type library wrapper (Galtarix.Cascade.Image.PDFDocument), which no file
// of the suite holds: the PDF document (ICscPDFDocument and its coclass interface CscPDFDocument) with only the
// members that callers use. Creating a CscPDFDocument gives the managed CscPDFDocumentClass, which reads the
// file with PdfPig.
namespace Galtarix.Cascade.Image.PDFDocument
{
    using System;
    using System.Runtime.InteropServices;
    using UglyToad.PdfPig;

    [ComImport, Guid("8FBD4A19-60A5-4659-9345-F1701DEE363A"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscPDFDocument
    {
        [DispId(1)]
        int GetPageCount();

        [DispId(2)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);

        [DispId(3)]
        void Unload();

        [DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImageAsThumbnail(int lPageIndex, int MaxThumbnailWidth, int MaxThumbnailHeight);

        [DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
        ICscImage GetImage(int lPageIndex, int XRes, int YRes);

        [DispId(10)]
        void StopPDFLibEngineGracefully();

        [DispId(11)]
        bool IsEngineModeManual { get; [param: In] set; }
    }

    [ComImport, Guid("0B7A6C55-3D1E-4F7A-9C2B-5E8D1F3A6C47"), CoClass(typeof(CscPDFDocumentClass))]
    public interface CscPDFDocument : ICscPDFDocument
    {
    }

    [Guid("6E2EE094-F0DF-47DB-B43C-C12415BADA02")]
    public class CscPDFDocumentClass : CscPDFDocument
    {
        private PdfDocument document;

        /// <summary>Opens the file; a file that is no PDF throws.</summary>
        public virtual void Load(string FileName)
        {
            Unload();
            document = PdfDocument.Open(FileName);
        }

        public virtual int GetPageCount()
        {
            return (document ?? throw new InvalidOperationException("No PDF document is loaded.")).NumberOfPages;
        }

        public virtual void Unload()
        {
            document?.Dispose();
            document = null;
        }

        /// <summary>Whether the caller starts and stops the PDF engine itself; kept as set.</summary>
        public virtual bool IsEngineModeManual { get; set; }

        /// <summary>There is no PDF engine process to stop: the loaded document is let go.</summary>
        public virtual void StopPDFLibEngineGracefully()
        {
            Unload();
        }

        /// <summary>Pages are not rendered here (no PDF renderer): asking for one fails.</summary>
        public virtual ICscImage GetImage(int lPageIndex, int XRes, int YRes)
        {
            return GetImageAsThumbnail(lPageIndex, XRes, YRes);
        }

        /// <summary>Pages are not rendered here (no PDF renderer): asking for one fails.</summary>
        public virtual ICscImage GetImageAsThumbnail(int lPageIndex, int MaxThumbnailWidth, int MaxThumbnailHeight)
        {
            if (document == null) throw new InvalidOperationException("No PDF document is loaded.");
            throw new NotSupportedException("PDF pages are not rendered: the PDF engine is not here.");
        }
    }
}
