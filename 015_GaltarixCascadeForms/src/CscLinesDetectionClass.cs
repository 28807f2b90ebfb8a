/*
 * Declares a creatable COM coclass for finding lines in images, with each extern method forwarded
 * by the runtime to the COM object. Lines come from DetectLines over an ICscImage rectangle or
 * from AnalyzeLines over a named representation of an ICscXDocument, and are read back by number
 * as CscLineInfo interfaces. Lines and combs can carry a deletion mark, and
 * RemoveSelectedLinesFromImage takes the image to act on. The class keeps no managed fields, so
 * found lines, deletion marks and per-style line parameters all live in the COM object between
 * calls.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Constructing this class with new makes COM create the object registered under this GUID;
    /// with no registered server the constructor throws a COMException.
    /// </summary>
    [ComImport, Guid("D5E80259-7875-4668-BFF3-9FF0D06EC270"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscLinesDetectionClass : ICscLinesDetection, CscLinesDetection
    {
        /// <summary>
        /// The rectangle is origin plus size, so a region from x 100 to 300 is Left 100, Width 200.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern void DetectLines([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        public virtual extern void Clear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLineInfo GetHorLine(int LineNr);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLineInfo GetVerLine(int LineNr);
        /// <summary>
        /// PageIndex is optional, and callers that omit it send -1; what -1 selects is decided by
        /// the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
        public virtual extern void AnalyzeLines([In, MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, [In, MarshalAs(UnmanagedType.BStr)] string RepresentationName, [Optional, DefaultParameterValue(-1)] int PageIndex);
        /// <summary>
        /// C# requires pAngle and pVariance to be assigned before the call. The results come back
        /// through those variables alongside the bool return.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
        public virtual extern bool CalcSkew([In] int MinLineLength, ref double pAngle, ref double pVariance);
        /// <summary>
        /// bDelete passes straight through, and the wrapper keeps no marks of its own, so each
        /// Is...SelectedForDeletion query reports whatever the COM object holds for that LineNr.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        public virtual extern void SelectHorLineForDeletion([In] int LineNr, [In] bool bDelete);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
        public virtual extern bool IsHorLineSelectedForDeletion([In] int LineNr);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x19)]
        public virtual extern void SelectAllHLinesForDeletion([In] bool bDelete);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1a)]
        public virtual extern void SelectVerLineForDeletion([In] int LineNr, [In] bool bDelete);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)]
        public virtual extern bool IsVerLineSelectedForDeletion([In] int LineNr);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1c)]
        public virtual extern void SelectAllVLinesForDeletion([In] bool bDelete);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1d)]
        public virtual extern void RemoveSelectedLinesFromImage([In, MarshalAs(UnmanagedType.Interface)] ICscImage pImage);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1f)]
        public virtual extern void SelectHorCombForDeletion([In] int LineNr, [In] bool bDelete);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x20)]
        public virtual extern bool IsHorCombSelectedForDeletion([In] int LineNr);
        /// <summary>
        /// This takes the same image-plus-rectangle arguments as DetectLines.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x25)]
        public virtual extern void TestLineQuality([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);
        /// <summary>
        /// SetLineParams and GetLineParams take LineType first and then the same twelve values in
        /// the same order. Variables filled by GetLineParams can therefore be passed straight back
        /// to SetLineParams after changing one of them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x27)]
        public virtual extern void SetLineParams(CscLineType LineType, int MinDots, int MaxDots, int MinSpaces, int MaxSpaces, int MinDots2, int MaxDots2, int MinSpaces2, int MaxSpaces2, double MaxDotsAbove, double MaxDotsBelow, int SpaceStart, int SpaceEnd);
        /// <summary>
        /// Every ref argument must be assigned before the call, as C# requires, and the values come
        /// back through the same variables.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(40)]
        public virtual extern void GetLineParams(CscLineType LineType, ref int MinDots, ref int MaxDots, ref int MinSpaces, ref int MaxSpaces, ref int MinDots2, ref int MaxDots2, ref int MinSpaces2, ref int MaxSpaces2, ref double MaxDotsAbove, ref double MaxDotsBelow, ref int SpaceStart, ref int SpaceEnd);
    }
}
