/*
 * Declares a creatable COM coclass for detecting form fields in images. The runtime forwards each
 * extern method to the COM object. The class keeps no managed fields, so anything a later call
 * uses from an earlier one is held by that object: reference and sample images, the field list,
 * the rectangle and the pattern. Handlers attached through the event interface it implements are
 * connected to the COM event source named in ComSourceInterfaces. Images cross as ICscImage
 * interfaces, and fields are read and written as CscFieldInfo interfaces addressed by an int
 * index.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("9244F7E5-F995-4EFE-B5A3-84403D42F0FF"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComSourceInterfaces("Galtarix.Cascade.Forms._ICscFieldDetectionEvents\x0\0")]
    public partial class CscFieldDetectionClass : ICscFieldDetection, CscFieldDetection, _ICscFieldDetectionEvents_Event
    {
        /// <summary>
        /// The reference image and each sample image are passed together with an OCR file name,
        /// sent as a BSTR string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1)]
        public virtual extern void SetReferenceImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.BStr)] string OCRFilename);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(2)]
        public virtual extern void AddSampleImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.BStr)] string OCRFilename);
        /// <summary>
        /// This is exposed as a get_ accessor method rather than a C# property, so callers invoke
        /// it directly with an index argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_SampleOCRResult(int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(8)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        public virtual extern void DetectFields();
        /// <summary>
        /// GetField, AddField, UpdateField and DeleteField address the field list by an int Index.
        /// The wrapper passes Index on without range checks, so bounds are left to the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscFieldInfo GetField(int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x10)]
        public virtual extern void AddField([MarshalAs(UnmanagedType.Interface)] CscFieldInfo pFieldInfo);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x11)]
        public virtual extern void UpdateField(int Index, [MarshalAs(UnmanagedType.Interface)] CscFieldInfo pFieldInfo);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x12)]
        public virtual extern void DeleteField(int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x13)]
        public virtual extern void SortFields();
        /// <summary>
        /// The rectangle is given as origin plus size, so a zone spanning x 100 to 300 is Left 100,
        /// Width 200. No image is passed here, unlike SetPattern and DetectPatterns.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
        public virtual extern void SetRectangle(int Left, int Top, int Width, int Height);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
        public virtual extern void DetectLabels();
        /// <summary>
        /// Returns the COM object's debug info as a CscDebugInfo interface, which CscDebugInfoClass
        /// implements.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscDebugInfo GetDebugInfo();
        /// <summary>
        /// SetPattern and DetectPatterns take the same image-plus-rectangle arguments, each
        /// rectangle given as Left, Top, Width, Height.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1d)]
        public virtual extern void SetPattern([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(30)]
        public virtual extern void DetectPatterns([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);
    }
}
