// Wrapper types of this type library that callers or the library's own files use and that no file of the first
// commit holds, written from the files beside them: coclass interfaces (the Guid and interfaces of their ...Class),
// I... interfaces (the members of the ...Class that implements them), ..._Event interfaces (from the ..._Events
// source interfaces and their delegates); where neither exists, the type that callers name, with the members that
// callers use. Guids that no file gives are derived from the type's name.
namespace Galtarix.Memphis.FR
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("DCB1C7BB-09A9-48AA-AF7B-F2D7B5AD2052"), CoClass(typeof(MpsOCRFRClass))]
    public partial interface MpsOCRFR : IMpsOCRFR, _IMpsOCRFREvents_Event
    {
    }

    [ComImport, Guid("544CD449-E24F-4EB8-8180-A9FFE5833CE7"), CoClass(typeof(MpsOCRFRLicensingClass))]
    public partial interface MpsOCRFRLicensing : IMpsOCRFRLicensing
    {
    }

    [ComImport, Guid("F7A8E904-4369-4D15-B7EB-3452A29824BE"), CoClass(typeof(MpsOCRFRZoneSettingsClass))]
    public partial interface MpsOCRFRZoneSettings : IMpsOCRFRZoneSettings
    {
    }

    [ComImport, Guid("972719A8-0120-401E-8CD5-4DC58D475F4E"), CoClass(typeof(MpsPageRecogProfileFRClass))]
    public partial interface MpsPageRecogProfileFR : IMpsPageRecogProfileFR
    {
    }

    [ComImport, Guid("105E0E84-81EB-4339-95C1-24DDB563C0EC"), CoClass(typeof(MpsPageRecognizerFRClass))]
    public partial interface MpsPageRecognizerFR : IMpsPageRecognizerFR, _IMpsPageRecognizerEventsFR_Event
    {
    }

    [ComImport, Guid("8F40FEF9-73C6-431D-95D1-7F9F48B6806C"), CoClass(typeof(MpsZoneRecogProfileFRClass))]
    public partial interface MpsZoneRecogProfileFR : IMpsZoneRecogProfileFR
    {
    }

    [ComImport, Guid("F1164032-621F-4A9E-A425-C31C8F14686A"), CoClass(typeof(MpsZoneRecognizerFRClass))]
    public partial interface MpsZoneRecognizerFR : IMpsZoneRecognizerFR
    {
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), ComEventInterface(typeof(_IMpsOCRFREvents), typeof(_IMpsOCRFREvents_EventProvider)), Guid("EAD84404-9656-31D7-82D1-12F09BA39F83")]
    public partial interface _IMpsOCRFREvents_Event
    {
        event _IMpsOCRFREvents_ReportRecognizedRectEventHandler ReportRecognizedRect;
        event _IMpsOCRFREvents_ReportPercentageEventHandler ReportPercentage;
        event _IMpsOCRFREvents_ReportRecognizerTipEventHandler ReportRecognizerTip;
        event _IMpsOCRFREvents_StartPageProcessingEventHandler StartPageProcessing;
        event _IMpsOCRFREvents_EndPageProcessingEventHandler EndPageProcessing;
        event _IMpsOCRFREvents_TransformationMadeEventHandler TransformationMade;
        event _IMpsOCRFREvents_OnProgressEventHandler OnProgress;
        event _IMpsOCRFREvents_OnWarningEventHandler OnWarning;
        event _IMpsOCRFREvents_OnPageProcessedEventHandler OnPageProcessed;
    }

    [ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden), ComEventInterface(typeof(_IMpsPageRecognizerEventsFR), typeof(_IMpsPageRecognizerEventsFR_EventProvider)), Guid("819BDE64-4DE2-310F-ADAD-2E20880E8A6E")]
    public partial interface _IMpsPageRecognizerEventsFR_Event
    {
        event _IMpsPageRecognizerEventsFR_OnStartPageProcessingEventHandler OnStartPageProcessing;
        event _IMpsPageRecognizerEventsFR_OnEndPageProcessingEventHandler OnEndPageProcessing;
        event _IMpsPageRecognizerEventsFR_OnReportRecognizedRectEventHandler OnReportRecognizedRect;
        event _IMpsPageRecognizerEventsFR_OnReportPercentageEventHandler OnReportPercentage;
        event _IMpsPageRecognizerEventsFR_OnRotateEventHandler OnRotate;
    }

    [ComImport, Guid("5FF3C7D4-D96D-301D-AAEE-4B03E07B77F1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface MpsFRBlankOutRegion
    {
    }

    [ComImport, Guid("7C426CFD-5DBD-3B70-9137-C23848E5AE25"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface MpsOCRFRSettings
    {
    }
}
