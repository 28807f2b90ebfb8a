// Wrapper types of this type library that callers or the library's own files use and that no file of the first
// commit holds, written from the files beside them: coclass interfaces (the Guid and interfaces of their ...Class),
// I... interfaces (the members of the ...Class that implements them), ..._Event interfaces (from the ..._Events
// source interfaces and their delegates); where neither exists, the type that callers name, with the members that
// callers use. Guids that no file gives are derived from the type's name.
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("DB9EE877-3060-4C8F-9A8C-2F794BBF1867"), CoClass(typeof(CscDebugInfoClass))]
    public partial interface CscDebugInfo : ICscDebugInfo
    {
    }

    [ComImport, Guid("9244F7E5-F995-4EFE-B5A3-84403D42F0FF"), CoClass(typeof(CscFieldDetectionClass))]
    public partial interface CscFieldDetection : ICscFieldDetection, _ICscFieldDetectionEvents_Event
    {
    }

    [ComImport, Guid("5426120D-0030-36CB-8F82-45AC988758F1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLinePatternFinder
    {
        /// <summary>
        /// DispId is the id through which IDispatch calls reach this member. It must equal the id
        /// the COM object gives it, or late-bound calls reach another member or fail.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void Clear();

        /// <summary>
        /// The region is given as Left, Top, Width and Height. MarshalAs(Interface) passes pImage
        /// as its COM interface pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void Find(CscLinePatternType Type, [MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);

        /// <summary>
        /// The result comes back as the CscLinePatternInfo coclass interface, whose class is
        /// CscLinePatternInfoClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)] [return: MarshalAs(UnmanagedType.Interface)]
        CscLinePatternInfo GetLinePattern(int Index);

        /// <summary>
        /// Takes two line infos and returns a point. Being out parameters, pX and pY are written
        /// only by the callee, so the caller's earlier values are not sent.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        void IntersectLines([MarshalAs(UnmanagedType.Interface), In] CscLineInfo pHorLineInfo, [In, MarshalAs(UnmanagedType.Interface)] CscLineInfo pVerLineInfo, out int pX, out int pY);
    }

    [ComImport, Guid("C4D42B6B-41F8-4134-939D-B6F142FCAF13"), CoClass(typeof(CscLinePatternFinderClass))]
    public partial interface CscLinePatternFinder : ICscLinePatternFinder
    {
    }

    [ComImport, Guid("5D6C67A8-3CF0-3183-8E2C-F7CB25839E29"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLinePatternInfo
    {
        /// <summary>
        /// GetLine hands back a CscLineInfo by index, and AddLine takes one, so a line from one
        /// pattern can be added to another.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)] [return: MarshalAs(UnmanagedType.Interface)]
        CscLineInfo GetLine(int Index);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        void AddLine([MarshalAs(UnmanagedType.Interface)] CscLineInfo pLineInfo);
    }

    [ComImport, Guid("5ED7881E-7BE5-499D-9288-D2877D4B185C"), CoClass(typeof(CscLinePatternInfoClass))]
    public partial interface CscLinePatternInfo : ICscLinePatternInfo
    {
    }

    [ComImport, Guid("16B8AE70-C818-3E5B-9B1D-70B854CBD57C"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLinesDetection
    {
        /// <summary>
        /// The same Left, Top, Width, Height region shape as the finders' Find methods.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void DetectLines([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        void Clear();

        /// <summary>
        /// Horizontal and vertical lines are fetched by separate methods, each with an int LineNr.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)] [return: MarshalAs(UnmanagedType.Interface)]
        CscLineInfo GetHorLine(int LineNr);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)] [return: MarshalAs(UnmanagedType.Interface)]
        CscLineInfo GetVerLine(int LineNr);

        /// <summary>
        /// The name is passed as a COM BSTR. Because PageIndex carries Optional with
        /// DefaultParameterValue(-1), C# callers that omit it pass -1.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x15)]
        void AnalyzeLines([In, MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, [In, MarshalAs(UnmanagedType.BStr)] string RepresentationName, [Optional, DefaultParameterValue(-1)] int PageIndex);

        /// <summary>
        /// Hex DispIds are plain ids: 0x16 is 22. Because the angle and variance are ref, the
        /// caller must assign both before the call, and the callee's values replace them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x16)]
        bool CalcSkew([In] int MinLineLength, ref double pAngle, ref double pVariance);

        /// <summary>
        /// Horizontal and vertical lines each have a set, a query and a set-all method that take a
        /// bool bDelete flag. Ids 0x17 to 0x1c are 23 to 28.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x17)]
        void SelectHorLineForDeletion([In] int LineNr, [In] bool bDelete);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x18)]
        bool IsHorLineSelectedForDeletion([In] int LineNr);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x19)]
        void SelectAllHLinesForDeletion([In] bool bDelete);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1a)]
        void SelectVerLineForDeletion([In] int LineNr, [In] bool bDelete);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1b)]
        bool IsVerLineSelectedForDeletion([In] int LineNr);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1c)]
        void SelectAllVLinesForDeletion([In] bool bDelete);

        /// <summary>
        /// Takes the image as an [In] interface pointer and returns nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1d)]
        void RemoveSelectedLinesFromImage([In, MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

        /// <summary>
        /// Hex 0x1f and 0x20 are DispIds 31 and 32.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x1f)]
        void SelectHorCombForDeletion([In] int LineNr, [In] bool bDelete);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x20)]
        bool IsHorCombSelectedForDeletion([In] int LineNr);

        /// <summary>
        /// Same region parameters as DetectLines, with DispId 0x25, which is 37.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x25)]
        void TestLineQuality([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);

        /// <summary>
        /// After LineType come twelve values: eight ints, two doubles (MaxDotsAbove, MaxDotsBelow),
        /// then SpaceStart and SpaceEnd as ints. DispId 0x27 is 39.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x27)]
        void SetLineParams(CscLineType LineType, int MinDots, int MaxDots, int MinSpaces, int MaxSpaces, int MinDots2, int MaxDots2, int MinSpaces2, int MaxSpaces2, double MaxDotsAbove, double MaxDotsBelow, int SpaceStart, int SpaceEnd);

        /// <summary>
        /// Takes the same twelve values in the same order as SetLineParams, but by ref, so a Get
        /// after a Set can read them back into caller variables. DispId 40 is written in decimal.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(40)]
        void GetLineParams(CscLineType LineType, ref int MinDots, ref int MaxDots, ref int MinSpaces, ref int MaxSpaces, ref int MinDots2, ref int MaxDots2, ref int MinSpaces2, ref int MaxSpaces2, ref double MaxDotsAbove, ref double MaxDotsBelow, ref int SpaceStart, ref int SpaceEnd);
    }

    [ComImport, Guid("D5E80259-7875-4668-BFF3-9FF0D06EC270"), CoClass(typeof(CscLinesDetectionClass))]
    public partial interface CscLinesDetection : ICscLinesDetection
    {
    }

    [ComImport, Guid("5550CF88-FC61-381A-AF9C-FA74FDED3C68"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscMatchResult
    {
        /// <summary>
        /// [In, Out] ref means x and y are sent, and the projected values are written back into the
        /// same variables.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        void ProjectCoordinates([In, Out] ref int x, [Out, In] ref int y);

        /// <summary>
        /// AddMatchRegion takes seven values by value, and GetMatchRegion returns the same seven,
        /// in the same order, by ref for one Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        void AddMatchRegion(int CenterX, int CenterY, int ShiftX, int ShiftY, double Conf, double BlacknessRef, double BlacknessDoc);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        void GetMatchRegion(int Index, ref int pCenterX, ref int pCenterY, ref int pShiftX, ref int pShiftY, ref double pConf, ref double pBlacknessRef, ref double pBlacknessDoc);

        /// <summary>
        /// pAvailable comes first and is followed by eight correction values. All nine are ref, so
        /// each must be assigned before the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        void GetGlobalCorrection(ref bool pAvailable, ref double pSkew, ref double pSkewVariance, ref double pStretchH, ref double pStretchV, ref double pHStretchVariance, ref double pVStretchVariance, ref int pShiftX, ref int pShiftY);

        /// <summary>
        /// Takes a bool flag and the image size as two ints.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        void SetUseLocalVectors(bool bUseLocalVectors, int ImageWidth, int ImageHeight);
    }

    [ComImport, Guid("03A66FE8-50E4-42F2-841A-FFAD8305900B"), CoClass(typeof(CscMatchResultClass))]
    public partial interface CscMatchResult : ICscMatchResult
    {
    }

    [ComImport, Guid("8742604F-9624-3742-AD40-FCEEEBF5D996"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscOMRField
    {
        /// <summary>
        /// Zones here are given by their four edges, Left, Top, Right and Bottom, unlike the Left,
        /// Top, Width, Height regions that Find and DetectLines take.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void GetBorderZone(out int pLeft, out int pTop, out int pRight, out int pBottom);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void GetInnerZone(out int pLeft, out int pTop, out int pRight, out int pBottom);

        /// <summary>
        /// Uses the same edge order as GetBorderZone and GetInnerZone, but the values go in instead
        /// of coming out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
        void SetMarkedZone([In] int Left, [In] int Top, [In] int Right, [In] int Bottom);
    }

    [ComImport, Guid("FDB86C1A-6011-4C74-83E3-0856A13B6E1E"), CoClass(typeof(CscOMRFieldClass))]
    public partial interface CscOMRField : ICscOMRField
    {
    }

    [ComImport, Guid("4FB317A8-100C-3F70-9198-BEF2013DB4AF"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscOMRFields
    {
        /// <summary>
        /// Add takes the CscOMRField coclass interface, while Remove takes an int Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscOMRField pNewField);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        void Remove([In] int Index);
    }

    [ComImport, Guid("4ABDA1FA-F2A1-4278-A34E-89CE81E637C6"), CoClass(typeof(CscOMRFieldsClass))]
    public partial interface CscOMRFields : ICscOMRFields
    {
    }

    [ComImport, Guid("49FF5973-7B12-3E31-BA71-B734EAD43744"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscOMRProcessing
    {
        /// <summary>
        /// These members carry only DispId, with no MethodImpl attribute. The rectangle is
        /// [In][Out] ref, so the caller's Left, Top, Width and Height go in and the callee's values
        /// replace them.
        /// </summary>
        [DispId(1)]
        void GetBorderRect([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight);

        [DispId(2)]
        void RemoveBorder([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight);

        /// <summary>
        /// CscCheckedOMRBoxes declares no members, so any value passed is a cast, and
        /// default(CscCheckedOMRBoxes) is 0.
        /// </summary>
        [DispId(3)]
        void GetOMRResults([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][MarshalAs(UnmanagedType.Interface)] CscOMRFields pOMRFields, [In] bool bSameSize, [In] CscCheckedOMRBoxes options);

        /// <summary>
        /// Each side has a bool and a double threshold, in the order left, right, top, bottom.
        /// bFormsOut comes next, and the rectangle is last, passed in and out by ref.
        /// </summary>
        [DispId(4)]
        void DoAutomaticBorderFit([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In] bool bExpandLeft, [In] double dLeftExpansionThreshold, [In] bool bExpandRight, [In] double dRightExpansionThreshold, [In] bool bExpandTop, [In] double dTopExpansionThreshold, [In] bool bExpandBottom, [In] double dBottomExpansionThreshold, [In] bool bFormsOut, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight);

        /// <summary>
        /// pbStatus is a plain ref bool. Like the other bool parameters of these COM interfaces, it
        /// is marshaled by the runtime's default COM rule for bool.
        /// </summary>
        [DispId(5)]
        void GetLargeOMRZoneStatus([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In][Out] ref int pLeft, [In][Out] ref int pTop, [In][Out] ref int pWidth, [In][Out] ref int pHeight, ref bool pbStatus);
    }

    [ComImport, Guid("0F7F8142-8388-439B-BCBB-C81EDC3D39FA"), CoClass(typeof(CscOMRProcessingClass))]
    public partial interface CscOMRProcessing : ICscOMRProcessing
    {
    }

    [ComImport, Guid("9508C3E4-EF41-3B7C-94EF-36B5877F1D6F"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscPunchHoleDetection
    {
        /// <summary>
        /// The source image goes in, and a separate result image comes back through the out
        /// parameter, which is written only by the callee.
        /// </summary>
        [DispId(1)]
        void RemovePunchHoles([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] out ICscImage ppDestImage);
    }

    [ComImport, Guid("46E374B4-C77A-4FA3-8A45-D9698B5D0AE0"), CoClass(typeof(CscPunchHoleDetectionClass))]
    public partial interface CscPunchHoleDetection : ICscPunchHoleDetection
    {
    }

    [ComImport, Guid("4800DD7A-C6D8-346E-9943-A2742F8469D7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSolidBlackBoxFinder
    {
        /// <summary>
        /// Same shape as ICscLinePatternFinder: Clear, Find over a Left, Top, Width, Height region,
        /// and an indexed getter for results.
        /// </summary>
        [DispId(5)]
        void Clear();

        [DispId(6)]
        void Find([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height);

        /// <summary>
        /// Returns the CscSolidBlackBoxInfo coclass interface, whose class is
        /// CscSolidBlackBoxInfoClass.
        /// </summary>
        [DispId(8)] [return: MarshalAs(UnmanagedType.Interface)]
        CscSolidBlackBoxInfo GetBox(int Index);
    }

    [ComImport, Guid("3B56AB4B-1397-4547-A101-6241C762712D"), CoClass(typeof(CscSolidBlackBoxFinderClass))]
    public partial interface CscSolidBlackBoxFinder : ICscSolidBlackBoxFinder
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), Guid("D5786484-A701-3C27-B1E9-3BBDE3E247EA")]
    public partial interface _ICscFieldDetectionEvents_Event
    {
    }

    [ComImport, Guid("0E343867-B45E-368B-BAD3-9E963312ADBA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface CscBlobInfo
    {
    }

    [ComImport, Guid("809F8796-BE83-3D43-9BE9-4ED28C40E891"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface CscBoxInfo
    {
    }

    [ComImport, Guid("A08E91A1-C58D-3753-B7CC-9D5E4F3771D2"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface CscFieldInfo
    {
        /// <summary>
        /// A read-only rectangle in Left, Top, Width, Height form, together with the field's type.
        /// </summary>
        int Left { get; }

        int Top { get; }

        int Width { get; }

        int Height { get; }

        CscFieldType FieldType { get; }
    }

    [ComImport, Guid("70559643-1ACD-39ED-9E43-BB646C422E24"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface CscLineInfo
    {
    }

    [ComImport, Guid("538FB8F9-FDEB-3B01-AA71-74C911CCF646"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface CscTemplateMatch
    {
    }

    [ComImport, Guid("9FC70F29-EADB-3311-BDFA-F6B6B3577495"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscSolidBlackBoxInfo
    {
        /// <summary>
        /// The same StartX, StartY, Width, Height shape as ICscLinePatternInfo, but with no center
        /// values.
        /// </summary>
        int StartX { get; [param: In] set; }

        int StartY { get; [param: In] set; }

        int Width { get; [param: In] set; }

        int Height { get; [param: In] set; }
    }

    [ComImport, Guid("768C6F84-715B-3035-B370-E31620681FF3"), CoClass(typeof(CscSolidBlackBoxInfoClass))]
    public partial interface CscSolidBlackBoxInfo : ICscSolidBlackBoxInfo
    {
    }

    [ComImport, Guid("768C6F84-715B-3035-B370-E31620681FF3"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscSolidBlackBoxInfoClass : ICscSolidBlackBoxInfo, CscSolidBlackBoxInfo
    {
        /// <summary>
        /// Each property repeats the interface's type and accessors, with the body supplied by the
        /// runtime.
        /// </summary>
        public virtual extern int StartX { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int StartY { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int Width { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int Height { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }

    /// <summary>Which OMR boxes GetOMRResults reports as checked; no file gives its values.</summary>
    public enum CscCheckedOMRBoxes
    {
    }

    [ComImport, Guid("99A413C2-D1CB-3174-AB41-0F6E43DE4805"), CoClass(typeof(CscAutoRegistrationClass))]
    public partial interface CscAutoRegistration : ICscAutoRegistration
    {
    }

    [ComImport, Guid("99A413C2-D1CB-3174-AB41-0F6E43DE4805"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscAutoRegistrationClass : ICscAutoRegistration, CscAutoRegistration
    {
        /// <summary>
        /// Templates can be added by image file name, by ICscImage, by XDoc file name or by
        /// ICscXDocument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(1)]
        public virtual extern void AddTemplateFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(2)]
        public virtual extern void AddTemplateImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

        /// <summary>
        /// Every Match method returns a CscMatchResult, which the LocalMatch methods accept as
        /// pGlobalMatch.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(3)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(4)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(5)]
        public virtual extern void CreateProfile();

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(6)]
        public virtual extern void ClearProfile();

        /// <summary>
        /// Named like a property getter and marked SpecialName, it still takes an int Index like an
        /// ordinary method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(9)] [return: MarshalAs(UnmanagedType.Interface)] [SpecialName]
        public virtual extern ICscImage get_TemplateImage(int Index);

        /// <summary>
        /// Takes an int, so the cscAutoRegistrationAlgorithm flags are cast. Example:
        /// (int)(camAutoFormsAlgorithm | camOCRAlgorithm) is 1 | 2, which is 3.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(10)]
        public virtual extern void SetModes(int RegModes);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(13)]
        public virtual extern void AddTemplateXDocFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(14)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchXDocFilename([MarshalAs(UnmanagedType.BStr)] string Filename);

        /// <summary>
        /// Adds one page index to MatchXDocFilename. The variants ending in 2 take a second page
        /// index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(15)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchXDocFilenamePage([MarshalAs(UnmanagedType.BStr)] string Filename, int PageIndex);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(16)]
        public virtual extern void AddTemplateXDoc([MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(17)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchXDoc([MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, int PageIndex);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(18)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchXDocFilenamePage2([MarshalAs(UnmanagedType.BStr)] string Filename, int PageIndex, int PageIndex2);

        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(19)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchXDoc2([MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, int PageIndex, int PageIndex2);

        /// <summary>
        /// pX and pY are ref, so they carry a point in and the callee's values replace them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(11)]
        public virtual extern void LocalMatchImage([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int pX, ref int pY);

        /// <summary>
        /// Passes the zone's four corners as x, y pairs by ref, in the order left top, right top,
        /// left bottom, right bottom.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(12)]
        public virtual extern void LocalMatchZone([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int LeftTopX, ref int LeftTopY, ref int RightTopX, ref int RightTopY, ref int LeftBottomX, ref int LeftBottomY, ref int RightBottomX, ref int RightBottomY);

        /// <summary>
        /// Passes the zone as four edges by ref instead of four corners.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(20)]
        public virtual extern void LocalMatchZone2([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int pLeft, ref int pTop, ref int pRight, ref int pBottom);

        /// <summary>
        /// Like LocalMatchZone2, plus MaxDeltaX and MaxDeltaY passed by value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(22)]
        public virtual extern void LocalMatchZone3([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] CscMatchResult pGlobalMatch, ref int pLeft, ref int pTop, ref int pRight, ref int pBottom, int MaxDeltaX, int MaxDeltaY);

        /// <summary>
        /// Takes both an image and an XDoc, two page indexes, and three minimum confidences as
        /// doubles, in the order image, lines, OCR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)] [DispId(21)] [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscMatchResult MatchAuto([MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] ICscXDocument pXDoc, int PageIndex, int PageIndex2, double MinConfImage, double MinConfLines, double MinConfOCR);
    }

    [ComImport, Guid("EE1F9749-2D33-3E26-96AA-13DABBF35FDF")]
    public partial interface CscBlobFinder : ICscBlobFinder
    {
    }

    // The registration algorithms that an automatic registration combines (ICscAutoRegistration.SetModes).
    [Flags]
    public enum cscAutoRegistrationAlgorithm
    {
        /// <summary>
        /// Each value is a distinct bit, so both can be combined in one mode value.
        /// </summary>
        camAutoFormsAlgorithm = 1,
        camOCRAlgorithm = 2
    }
}
