/*
 * Declares the managed side of a COM recognition engine. The enums carry values across the interop
 * boundary, and the two COM coclasses expose extern methods that the runtime forwards to native
 * objects. Two dispatch event interfaces report progress back to managed code, and each of their
 * events has a matching delegate. A caller creates a profile object, gets a recognizer interface
 * from it through CreateRecognizer, and passes an image, a zone profile and rectangles to
 * Recognize or Recognize2 to read back text and confidence. Several enums add alias names that
 * share numeric values with earlier members.
 */
namespace Galtarix.Memphis.FR
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///The enum MpsRotationType.
    ///</summary>
    public enum MpsRotationType {
        
        /// <summary>
        ///The enumerator MpsRTNoRotation.
        ///</summary>
        MpsRTNoRotation = 0,
        
        /// <summary>
        ///The enumerator MpsRTClockwise.
        ///</summary>
        MpsRTClockwise = 1,
        
        /// <summary>
        ///The enumerator MpsRTCounterclockwise.
        ///</summary>
        MpsRTCounterclockwise = 2,
        
        /// <summary>
        ///The enumerator MpsRTUpsidedown.
        ///</summary>
        MpsRTUpsidedown = 3,
        
        /// <summary>
        ///The enumerator MpsRTUnknown.
        ///</summary>
        MpsRTUnknown = 4,
        // Further names that the designer (119) uses.
        rotationNone = MpsRTNoRotation,
        /// <summary>
        /// Each alias has the same value as the member it names, so rotation90 is 1, rotation180 is
        /// 3 and rotation270 is 2. The numbers do not rise with the angle, so sorting or arithmetic
        /// on these values does not follow degrees, and Enum.ToString on such a value may return
        /// either name.
        /// </summary>
        rotation90 = MpsRTClockwise,
        rotation180 = MpsRTUpsidedown,
        rotation270 = MpsRTCounterclockwise
    }
    
    /// <summary>
    ///The enum MpsRecogType.
    ///</summary>
    public enum MpsRecogType {
        
        /// <summary>
        ///The enumerator MpsRecogTypePage.
        ///</summary>
        MpsRecogTypePage = 1,
        
        /// <summary>
        ///The enumerator MpsRecogTypeZone.
        ///</summary>
        MpsRecogTypeZone = 2,

        // Further names that the zone locators use for zone recognition profiles.
        MpsRecogTypeZr = MpsRecogTypeZone,
        /// <summary>
        /// MpsRecogTypeZr, MpsRecogTypeFr and MpsRecogTypeOCRText all equal 2, the value of
        /// MpsRecogTypeZone, so they cannot be told apart at run time. A switch can use only one of
        /// them as a case label, because duplicate case values do not compile.
        /// </summary>
        MpsRecogTypeFr = MpsRecogTypeZone,
        MpsRecogTypeOCRText = MpsRecogTypeZone,
        /// <summary>
        /// MpsTypeTableRecog is the only member here with its own new value, 3, so any further
        /// distinct member needs a number other than 1, 2 or 3.
        /// </summary>
        MpsTypeTableRecog = 3,
        // Further names that the designer (119) uses.
        MpsRecogTypeDcoImport = MpsRecogTypePage,
        /// <summary>
        /// Both names equal MpsRecogTypePage, 1, so a value of 1 compares equal to all three names.
        /// </summary>
        XDOCRECOG_OCR_PROFILE_TYPE = MpsRecogTypePage
    }
    
    /// <summary>
    ///The enum MpsRecogSubtype.
    ///</summary>
    public enum MpsRecogSubtype {
        
        /// <summary>
        ///The enumerator MpsRecogSubtypeOcr.
        ///</summary>
        MpsRecogSubtypeOcr = 1,
        
        /// <summary>
        ///The enumerator MpsRecogSubtypeOmr.
        ///</summary>
        MpsRecogSubtypeOmr = 2,

        // Further names that the zone locators use: the machine-print text subtypes are OCR; hand print, form
        // fields and the check box and hash mark matrices are kinds of their own.
        MpsRecogSubtypeText = MpsRecogSubtypeOcr,
        /// <summary>
        /// Five names in this enum equal 1, the value of MpsRecogSubtypeOcr, including
        /// MpsSubTypeTextStandard below, so a comparison against any of them matches the same
        /// input.
        /// </summary>
        MPS_RECOG_SUBTYPE_TEXT = MpsRecogSubtypeOcr,
        MpsRecogSubtypeFr = MpsRecogSubtypeOcr,
        MpsRecogSubtypeMachinePrint = MpsRecogSubtypeOcr,
        /// <summary>
        /// Values 3 to 6 are distinct kinds, each with a single name, and they continue the
        /// sequence after MpsRecogSubtypeOmr's 2.
        /// </summary>
        MpsRecogSubtypeHandprint = 3,
        MpsRecogSubtypeFormfield = 4,
        MpsRecogSubtypeCheckboxMatrix = 5,
        MpsRecogSubtypeHashMatrix = 6,
        MpsSubTypeTextStandard = MpsRecogSubtypeOcr,
        /// <summary>
        /// MpsSubTypeOMR is an alias of MpsRecogSubtypeOmr with value 2, not a new kind.
        /// </summary>
        MpsSubTypeOMR = MpsRecogSubtypeOmr,
        /// <summary>
        /// MpsSubtypeRowRecog takes 7, the next free value after the matrices.
        /// </summary>
        MpsSubtypeRowRecog = 7,
    }
    
    /// <summary>
    ///The enum MpsRawDataFormat.
    ///</summary>
    public enum MpsRawDataFormat {
        
        /// <summary>
        ///The enumerator MpsRawDataFormatXml.
        ///</summary>
        MpsRawDataFormatXml = 0,
        
        /// <summary>
        ///The enumerator MpsRawDataFormatJson.
        ///</summary>
        MpsRawDataFormatJson = 1,
    }
    
    /// <summary>
    ///The enum MpsRawDataScope.
    ///</summary>
    public enum MpsRawDataScope {
        
        /// <summary>
        ///The enumerator MpsRawDataScopeAll.
        ///</summary>
        MpsRawDataScopeAll = 0,
        
        /// <summary>
        ///The enumerator MpsRawDataScopeTablesOnly.
        ///</summary>
        MpsRawDataScopeTablesOnly = 1,
    }

    [ComImport()]
    [Guid("8F40FEF9-73C6-431D-95D1-7F9F48B6806C")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public partial class MpsZoneRecogProfileFRClass : IMpsZoneRecogProfileFR, MpsZoneRecogProfileFR {
        
        /// <summary>
        /// Each extern member marked InternalCall on this ComImport class is forwarded by the
        /// runtime to the native object created from the class Guid, and no managed body exists.
        /// FHidden keeps ActivateLicense out of type browsers, and its three strings cross as BSTRs
        /// next to a plain int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void ActivateLicense([In] [MarshalAs(UnmanagedType.BStr)] string CompanyName, [In] [MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In] [MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);

        /// <summary>
        /// Both names come back as out BSTRs, which the marshaler turns into managed strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);

        /// <summary>
        /// The returned SAFEARRAY of BSTRs arrives as a managed string array.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)]
        public virtual extern string[] GetDependentProfileGuids();
        
        /// <summary>
        /// Clone returns a profile as an interface pointer, while Copy, at dispatch ID 998, takes
        /// another profile as input.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(997)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile Clone();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(998)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void Copy([In] [MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);
        
        /// <summary>
        /// This Equals takes IMpsRecogProfile, so it overloads object.Equals rather than overriding
        /// it. A call whose argument is typed as object binds to object.Equals and never reaches
        /// the COM object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(999)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern bool Equals([In] [MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile pOther);
        
        /// <summary>
        /// Hands back a recognizer interface pointer obtained from the profile object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(20)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsZoneRecognizer CreateRecognizer();

        /// <summary>
        /// The answer comes back through the out bool rather than as a return value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(177)]
        public virtual extern void CheckForHandprintLanguage([In] [MarshalAs(UnmanagedType.BStr)] string Language, out bool isHandprintLang);
    }

    /// <summary>
    /// Creating this class with new asks COM for the object registered under its Guid, so the call
    /// fails at run time if that class is not registered. ClassInterfaceType.None means its members
    /// are reached through the listed interfaces.
    /// </summary>
    [ComImport()]
    [Guid("F1164032-621F-4A9E-A425-C31C8F14686A")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class MpsZoneRecognizerFRClass : IMpsZoneRecognizerFR, MpsZoneRecognizerFR {
        
        /// <summary>
        /// Init and Deinit take no arguments and return nothing, so any setup they do stays inside
        /// the native object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Init();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void Deinit();
        
        /// <summary>
        /// Recognizes one rectangle given as Left, Top, Width and Height, and returns its text and
        /// a confidence as a double. pCscChars is passed in as an interface, so anything it
        /// receives is written into that object rather than returned.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void Recognize([In] [MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In] [MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In] int Left, [In] int Top, [In] int Width, [In] int Height, [MarshalAs(UnmanagedType.BStr)] out string pResultText, out double pResultConf, [In] [MarshalAs(UnmanagedType.Interface)] ICscXDocChars pCscChars);
        
        /// <summary>
        /// Batch form of Recognize: Count goes with four int SAFEARRAYs for the rectangles, passed
        /// by ref but marked In, and the texts and confidences come back as two new arrays. Unlike
        /// Recognize, it takes no chars object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void Recognize2([In] [MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [In] [MarshalAs(UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [In] int Count, [In] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pLefts, [In] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pTops, [In] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pWidths, [In] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_I4)] ref int[] pHeights, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_BSTR)] out string[] pResultTexts, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType=VarEnum.VT_R8)] out double[] pResultConfs);

        /// <summary>
        /// Both version strings come back as out BSTRs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void GetVersion([MarshalAs(UnmanagedType.BStr)] out string pEngine, [MarshalAs(UnmanagedType.BStr)] out string Build);
        
        /// <summary>
        /// This Dispose is a hidden COM method at dispatch ID 9, called like any other member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void Dispose();
        
        /// <summary>
        /// GetPredefinedLanguageCount and GetPredefinedLanguage form a hidden pair: one gives a
        /// count, and the other takes an index and returns an internal and an external name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(101)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern int GetPredefinedLanguageCount();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(102)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void GetPredefinedLanguage([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);

        /// <summary>
        /// This pair has the same shape as the hidden pair above but is visible and uses dispatch
        /// IDs 103 and 104.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(103)]
        public virtual extern int GetPredefinedLanguageCountNew();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(104)]
        public virtual extern void GetPredefinedLanguageNew([In] int LangIndex, [MarshalAs(UnmanagedType.BStr)] out string pInternalName, [MarshalAs(UnmanagedType.BStr)] out string pExternalName);
    }

    /// <summary>
    /// A dispatch-only event interface: the engine invokes each method by its DispId through
    /// IDispatch, so the IDs, not the order of the methods, must match what the engine fires.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("C5EC89B3-B8E4-4BF4-9AC1-2C72683449EE")]
    public interface _IMpsOCRFREvents {
        
        /// <summary>
        /// Reports a rectangle as Left, Top, Right and Bottom edges, unlike the Left, Top, Width,
        /// Height form that Recognize takes. The ref bool here and in most later events lets a
        /// handler write a value back to the caller.
        /// </summary>
        [DispId(1)]
        void ReportRecognizedRect(int RecognizerPassNumber, int Left, int Top, int Right, int Bottom, ref bool bCancel);
        
        [DispId(2)]
        void ReportPercentage(int Percentage, ref bool bCancel);
        
        [DispId(3)]
        void ReportRecognizerTip([MarshalAs(UnmanagedType.BStr)] string recognizerTip, ref bool bCancel);
        
        [DispId(4)]
        void StartPageProcessing(int PageNr, int PageCount, ref bool bCancel);
        
        [DispId(5)]
        void EndPageProcessing(int PageNr, int PageCount, ref bool bCancel);
        
        /// <summary>
        /// TransformationMade and OnPageProcessed carry no ref flag, so their handlers cannot send
        /// anything back. Rotation here is typed MpsFRRotationType, not the MpsRotationType
        /// declared above, so moving values between the two needs a cast.
        /// </summary>
        [DispId(6)]
        void TransformationMade(MpsFRRotationType Rotation, bool wasMirrored, bool wasInverted);
        
        /// <summary>
        /// OnProgress, OnWarning and OnPageProcessed pass the sender as a raw IUnknown object.
        /// </summary>
        [DispId(7)]
        void OnProgress([MarshalAs(UnmanagedType.IUnknown)] object Sender, int Percentage, ref bool Cancel);
        
        [DispId(8)]
        void OnWarning([MarshalAs(UnmanagedType.IUnknown)] object Sender, [MarshalAs(UnmanagedType.BStr)] string Warning, ref bool Cancel);
        
        [DispId(9)]
        void OnPageProcessed([MarshalAs(UnmanagedType.IUnknown)] object Sender, int Index, MpsPageProcessingStageEnum Stage);
    }

    /// <summary>
    /// Each delegate mirrors one event method's parameters exactly, and ComVisible(false) keeps it
    /// out of what COM sees.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_ReportRecognizedRectEventHandler(int RecognizerPassNumber, int Left, int Top, int Right, int Bottom, ref bool bCancel);

    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_ReportPercentageEventHandler(int Percentage, ref bool bCancel);

    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_ReportRecognizerTipEventHandler([MarshalAs(UnmanagedType.BStr)] string recognizerTip, ref bool bCancel);

    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_StartPageProcessingEventHandler(int PageNr, int PageCount, ref bool bCancel);

    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_EndPageProcessingEventHandler(int PageNr, int PageCount, ref bool bCancel);

    /// <summary>
    /// Same signature as TransformationMade, including the MpsFRRotationType parameter.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_TransformationMadeEventHandler(MpsFRRotationType Rotation, bool wasMirrored, bool wasInverted);

    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_OnProgressEventHandler([MarshalAs(UnmanagedType.IUnknown)] object Sender, int Percentage, ref bool Cancel);

    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_OnWarningEventHandler([MarshalAs(UnmanagedType.IUnknown)] object Sender, [MarshalAs(UnmanagedType.BStr)] string Warning, ref bool Cancel);

    [ComVisible(false)]
    public delegate void _IMpsOCRFREvents_OnPageProcessedEventHandler([MarshalAs(UnmanagedType.IUnknown)] object Sender, int Index, MpsPageProcessingStageEnum Stage);

    /// <summary>
    /// A second dispatch event interface with its own Guid and DispIds starting again from 1, so
    /// IDs only need to be unique within each interface.
    /// </summary>
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("5F406C6A-E475-49F8-8999-F3AF5BFD9BE3")]
    public interface _IMpsPageRecognizerEventsFR {
        
        [DispId(1)]
        void OnStartPageProcessing(int Index, int Count, ref bool bCancel);
        
        [DispId(2)]
        void OnEndPageProcessing(int Index, int Count, ref bool bCancel);
        
        [DispId(3)]
        void OnReportRecognizedRect(int RecognizerPassNumber, int Left, int Top, int Right, int Bottom, ref bool bCancel);
        
        [DispId(4)]
        void OnReportPercentage(int Percentage, ref bool bCancel);
        
        /// <summary>
        /// OnRotate has two ref flags, bRotated and bCancel, so a handler can send back two
        /// separate answers. Rotation here uses MpsRotationType, whose values run from 0 to 4.
        /// </summary>
        [DispId(5)]
        void OnRotate(int Index, MpsRotationType Rotation, ref bool bRotated, ref bool bCancel);
    }

    /// <summary>
    /// These delegates match the events above one for one, with the same ref parameters.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler(int Index, int Count, ref bool bCancel);

    [ComVisible(false)]
    public delegate void _IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler(int Index, int Count, ref bool bCancel);

    [ComVisible(false)]
    public delegate void _IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler(int RecognizerPassNumber, int Left, int Top, int Right, int Bottom, ref bool bCancel);

    [ComVisible(false)]
    public delegate void _IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler(int Percentage, ref bool bCancel);

    /// <summary>
    /// Matches OnRotate and keeps both ref bool parameters, so a handler's writes reach the caller.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IMpsPageRecognizerEventsFR_OnRotateEventHandler(int Index, MpsRotationType Rotation, ref bool bRotated, ref bool bCancel);
}
