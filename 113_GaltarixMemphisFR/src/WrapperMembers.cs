// Members that callers use and no file holds, typed as the callers use them: each is added to the I... interface
// that its callers reach and to the ...Class that implements it (DispIds that no file gives are left out); and the
// events of the ..._Event interfaces on the classes that source them.
namespace Galtarix.Memphis.FR
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial class MpsOCRFRClass
    {
        /// <summary>
        /// The method target puts the attribute on the event's add and remove accessors.
        /// InternalCall with the Runtime code type means the runtime supplies both accessors, so
        /// the event has no managed body and no backing field, and handlers attach or detach only
        /// through those runtime accessors. Changing the delegate type changes the accessor
        /// signatures the runtime must match.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _IMpsOCRFREvents_ReportRecognizedRectEventHandler ReportRecognizedRect;

        /// <summary>
        /// The blank line between the attribute and the declaration does not detach it; the
        /// attribute still binds to the next event, as it does for each event below.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_ReportPercentageEventHandler ReportPercentage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_ReportRecognizerTipEventHandler ReportRecognizerTip;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_StartPageProcessingEventHandler StartPageProcessing;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_EndPageProcessingEventHandler EndPageProcessing;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_TransformationMadeEventHandler TransformationMade;

        /// <summary>
        /// OnProgress and OnWarning are declared on the same class as ReportPercentage and the page
        /// events. A handler on one event is not called for any other, so subscribe to each event
        /// whose notifications are wanted.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_OnProgressEventHandler OnProgress;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_OnWarningEventHandler OnWarning;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsOCRFREvents_OnPageProcessedEventHandler OnPageProcessed;
    }

    public partial class MpsPageRecognizerFRClass
    {
        /// <summary>
        /// These events follow the same runtime-accessor pattern as the ones above, but they use
        /// delegate types from the page recognizer's own event interface, so handlers written for
        /// the other class's delegates cannot be reused here without matching signatures.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler OnStartPageProcessing;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler OnEndPageProcessing;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler OnReportRecognizedRect;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler OnReportPercentage;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizerEventsFR_OnRotateEventHandler OnRotate;
    }

    public partial interface IMpsRecogProfile
    {
        /// <summary>
        /// The In marker on the setter's parameter tells the marshaller that the value only flows
        /// toward the COM object; for an int passed by value this changes nothing at runtime.
        /// </summary>
        int ID { get; [param: In] set; }

        /// <summary>
        /// BStr marshalling converts the managed string to a COM BSTR on the way in and back to a
        /// managed string on the way out, so each get returns a new managed string.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        string DataXML { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Only a getter is declared, so through this interface Displayname and, below, ClassName
        /// can be read but never assigned.
        /// </summary>
        string Displayname { [return: MarshalAs(UnmanagedType.BStr)] get; }

        string ClassName { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// A bool with no MarshalAs in a COM interface member defaults to VARIANT_BOOL, so keep it
        /// as bool or repeat that marshalling if the type changes.
        /// </summary>
        bool IsEngineAvailable { get; }

        /// <summary>
        /// Enum-typed members carry no MarshalAs and cross as their underlying integer value, so
        /// the enum's numeric values must match those the COM object uses.
        /// </summary>
        MpsRecogType Type { get; }

        MpsRecogSubtype Subtype { get; }
    }

    public partial interface IMpsPageRecogProfile
    {
        /// <summary>
        /// DetectOrientation sits on the page profile interface rather than the base profile; the
        /// FR page class below declares a matching member.
        /// </summary>
        bool DetectOrientation { get; [param: In] set; }
    }

    public partial interface IMpsPageRecogProfileFR
    {
        /// <summary>
        /// Every FR option here is a plain read-write property, so callers may set them in any
        /// order, and no managed code checks one against another.
        /// </summary>
        bool ComprehensiveOrientationDetection { get; [param: In] set; }

        bool CorrectSkew { get; [param: In] set; }

        string Dictionary { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        MpsFRRecognitionMode RecognitionMode { get; [param: In] set; }

        bool RemoveBackground { get; [param: In] set; }

        bool RemoveNoise { get; [param: In] set; }

        /// <summary>
        /// The five TT flags are independent bools; the declared types allow any combination,
        /// including all false, and how the engine treats a combination is decided on the COM side.
        /// </summary>
        bool TTHandprint { get; [param: In] set; }

        bool TTMatrix { get; [param: In] set; }

        bool TTNormal { get; [param: In] set; }

        bool TTReceipt { get; [param: In] set; }

        bool TTTypewriter { get; [param: In] set; }

        /// <summary>
        /// TextLanguage, Dictionary and WordSeparators are passed through as BSTRs unchanged; no
        /// managed code checks their content.
        /// </summary>
        string TextLanguage { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        string WordSeparators { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// WritingStyle, like RecognitionMode, is an enum and crosses as its integer value.
        /// </summary>
        MpsFRWritingStyle WritingStyle { get; [param: In] set; }
    }

    public partial class MpsPageRecogProfileFRClass
    {
        /// <summary>
        /// Each accessor is marked InternalCall, so the runtime forwards the call instead of
        /// running managed code. Every member repeats the type and marshalling of the same-named
        /// interface property above; when one side changes, change the other to match.
        /// </summary>
        public virtual extern int ID { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string DataXML { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// As on the interface, Displayname, ClassName, IsEngineAvailable, Type and Subtype have
        /// getters only.
        /// </summary>
        public virtual extern string Displayname { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        public virtual extern string ClassName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        public virtual extern bool IsEngineAvailable { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        public virtual extern MpsRecogType Type { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        public virtual extern MpsRecogSubtype Subtype { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// DetectOrientation is declared on this class between the base profile members and the FR
        /// options, so this one class offers all three groups.
        /// </summary>
        public virtual extern bool DetectOrientation { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        /// <summary>
        /// From here to WritingStyle each member matches the IMpsPageRecogProfileFR property of the
        /// same name, accessor for accessor.
        /// </summary>
        public virtual extern bool ComprehensiveOrientationDetection { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool CorrectSkew { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern string Dictionary { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern MpsFRRecognitionMode RecognitionMode { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool RemoveBackground { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool RemoveNoise { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool TTHandprint { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool TTMatrix { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool TTNormal { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool TTReceipt { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern bool TTTypewriter { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern string TextLanguage { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string WordSeparators { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern MpsFRWritingStyle WritingStyle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }

    public partial class MpsZoneRecogProfileFRClass
    {
        /// <summary>
        /// The zone profile class declares only the base profile members, the same nine that the
        /// page profile class starts with, and none of the page or FR options.
        /// </summary>
        public virtual extern int ID { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string DataXML { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string Displayname { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        public virtual extern string ClassName { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        public virtual extern bool IsEngineAvailable { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        public virtual extern MpsRecogType Type { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// Subtype closes the set; like Type it is read-only and enum-typed.
        /// </summary>
        public virtual extern MpsRecogSubtype Subtype { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
}
