// Members that callers use and no file holds, typed as the callers use them: each is added to the I... interface
// that its callers reach and to the ...Class that implements it (DispIds that no file gives are left out).
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial interface ICscFieldDetection
    {
        /// <summary>
        /// Read-only, so the class property must also have only a getter for the signatures to
        /// match.
        /// </summary>
        int FieldCount { get; }

        /// <summary>
        /// [param: In] marks the setter's value as passed in only when the call is marshaled.
        /// </summary>
        int OCRPageIndex { get; [param: In] set; }
    }

    public partial class CscFieldDetectionClass
    {
        /// <summary>
        /// Being extern with InternalCall, this has no C# body, and the runtime supplies the call.
        /// Its name, type and accessors must match ICscFieldDetection exactly, or the class no
        /// longer implements the interface.
        /// </summary>
        public virtual extern int FieldCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Both accessors carry InternalCall, and the setter keeps [param: In] as in the interface.
        /// </summary>
        public virtual extern int OCRPageIndex { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }

    public partial interface ICscLinePatternFinder
    {
        /// <summary>
        /// Threshold and the Min/Max size pairs are read and written as doubles. No code here
        /// checks that a minimum stays below its maximum.
        /// </summary>
        double Threshold { get; [param: In] set; }

        bool CanTouchBorder { get; [param: In] set; }

        double MaxHeightMM { get; [param: In] set; }

        double MaxWidthMM { get; [param: In] set; }

        double MinHeightMM { get; [param: In] set; }

        double MinWidthMM { get; [param: In] set; }

        /// <summary>
        /// The count that callers read beside GetLinePattern(int Index) in the interface.
        /// </summary>
        int LinePatternCount { get; }
    }

    public partial class CscLinePatternFinderClass
    {
        /// <summary>
        /// Like every member of this class, the body comes from the runtime, and each accessor
        /// needs its own InternalCall attribute.
        /// </summary>
        public virtual extern double Threshold { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool CanTouchBorder { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MaxHeightMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MaxWidthMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MinHeightMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MinWidthMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// Getter only, matching the read-only interface property.
        /// </summary>
        public virtual extern int LinePatternCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    public partial interface ICscLinePatternInfo
    {
        /// <summary>
        /// The pattern's type, read and written as the CscLinePatternType enum that Find also
        /// takes.
        /// </summary>
        CscLinePatternType LinePatternType { get; [param: In] set; }

        /// <summary>
        /// StartX and StartY go with Width and Height, while CenterX and CenterY are separate
        /// settable values. Nothing here derives one set from the other.
        /// </summary>
        int StartX { get; [param: In] set; }

        int StartY { get; [param: In] set; }

        int Width { get; [param: In] set; }

        int Height { get; [param: In] set; }

        int CenterX { get; [param: In] set; }

        int CenterY { get; [param: In] set; }
    }

    public partial class CscLinePatternInfoClass
    {
        /// <summary>
        /// Each property repeats the interface's type and accessors so that the class implements
        /// ICscLinePatternInfo member for member.
        /// </summary>
        public virtual extern CscLinePatternType LinePatternType { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int StartX { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int StartY { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int CenterX { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int CenterY { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }

    public partial interface ICscSolidBlackBoxFinder
    {
        /// <summary>
        /// These members mirror ICscLinePatternFinder's size and Threshold members, without
        /// CanTouchBorder.
        /// </summary>
        double Threshold { get; [param: In] set; }

        double MaxHeightMM { get; [param: In] set; }

        double MaxWidthMM { get; [param: In] set; }

        double MinHeightMM { get; [param: In] set; }

        double MinWidthMM { get; [param: In] set; }

        /// <summary>
        /// Read-only count that callers read beside GetBox(int Index).
        /// </summary>
        int BoxCount { get; }
    }

    public partial class CscSolidBlackBoxFinderClass
    {
        /// <summary>
        /// Threshold and the size limits are plain double properties with runtime-supplied
        /// accessors.
        /// </summary>
        public virtual extern double Threshold { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MaxHeightMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MaxWidthMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MinHeightMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern double MinWidthMM { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// Getter only, matching BoxCount in ICscSolidBlackBoxFinder.
        /// </summary>
        public virtual extern int BoxCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    public partial interface ICscBlobFinder
    {
        /// <summary>
        /// TemplateMatchCount is declared here for callers of the interface, with a getter only.
        /// </summary>
        int TemplateMatchCount { get; }
    }
}
