namespace Galtarix.Memphis.FR
{
    /// <summary>
    /// Zero selects image-only output, so a field of this type that is never assigned holds that
    /// mode.
    /// </summary>
    public enum MpsFRExportMode
    {
        MpsFRExportModeImageOnly = 0,
        MpsFRExportModeImageOnText = 1,
    }

    /// <summary>
    /// Zero requests no PDF/A conformance; each other member pairs a PDF/A part (1 to 3) with a
    /// conformance level.
    /// </summary>
    public enum MpsFRPdfACompliance
    {
        MpsFRPdfAComplianceNone = 0,
        MpsFRPdfACompliancePdfA1A = 1,
        MpsFRPdfACompliancePdfA1B = 2,
        MpsFRPdfACompliancePdfA2A = 3,
        MpsFRPdfACompliancePdfA2U = 4,
        MpsFRPdfACompliancePdfA3A = 5,
        MpsFRPdfACompliancePdfA3U = 6,
    }

    public enum MpsFRPdfBwPictureFormat
    {
        MpsFRPdfBwPictureFormatCCITT4 = 0,
        MpsFRPdfBwPictureFormatJBIG2Lossy = 1,
        MpsFRPdfBwPictureFormatJBIG2Lossless = 2,
    }

    /// <summary>
    /// The colour and gray enums share member order and values, so 2 is LZW in both.
    /// </summary>
    public enum MpsFRPdfColorPictureFormat
    {
        MpsFRPdfColorPictureFormatJPEG = 0,
        MpsFRPdfColorPictureFormatJPEG2000 = 1,
        MpsFRPdfColorPictureFormatLZW = 2,
    }

    public enum MpsFRPdfGrayPictureFormat
    {
        MpsFRPdfGrayPictureFormatJPEG = 0,
        MpsFRPdfGrayPictureFormatJPEG2000 = 1,
        MpsFRPdfGrayPictureFormatLZW = 2,
    }

    /// <summary>
    /// Numbering skips 1 and 2, so each version's value is its minor digit; for example,
    /// MpsFRPdfVersion15 is 5.
    /// </summary>
    public enum MpsFRPdfVersion
    {
        MpsFRPdfVersionAuto = 0,
        MpsFRPdfVersion13 = 3,
        MpsFRPdfVersion14 = 4,
        MpsFRPdfVersion15 = 5,
        MpsFRPdfVersion16 = 6,
        MpsFRPdfVersion17 = 7,
    }
}
