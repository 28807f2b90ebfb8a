// Stand-in for the native engine's barcode locator type library wrapper (Galtarix.Cascade.BarcodeLoc), which no file of
// the suite holds: the barcode types to read (as flags for the older dialog, by type id for the newer one), the
// orientations, the engine mode and result voting, length limits, checksum and image settings, kept as set, with only
// the members that callers use. Reading barcodes is the native engine's work: the stand-in locates nothing.
namespace Galtarix.Cascade.BarcodeLoc
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    /// <summary>The barcode types to read, as flags; Auto (none set) lets the engine find the type.</summary>
    [Flags]
    public enum CscLocatorBarcodeType
    {
        Auto = 0,
        lrlBarcodeCodabar = 1 << 0,
        lrlBarcodeCode128 = 1 << 1,
        lrlBarcodeCode32 = 1 << 2,
        lrlBarcodeCode39 = 1 << 3,
        lrlBarcodeCode93 = 1 << 4,
        lrlBarcodeEAN13 = 1 << 5,
        lrlBarcodeEAN8 = 1 << 6,
        lrlBarcodeFullAscii = 1 << 7,
        lrlBarcodeIATA25 = 1 << 8,
        lrlBarcodeIndustrial25 = 1 << 9,
        lrlBarcodeInt25 = 1 << 10,
        lrlBarcodeMatrix25 = 1 << 11,
        lrlBarcodePatch = 1 << 12,
        lrlBarcodePostNet = 1 << 13,
        lrlBarcodeUCC128 = 1 << 14,
        lrlBarcodeUPCA = 1 << 15,
        lrlBarcodeUPCE = 1 << 16,
        lrlBarcodeIntelligentMail = 1 << 17,
        lrlBarcodePDF417 = 1 << 18,
        lrlBarcodeDataMatrix = 1 << 19,
        lrlBarcodeQRCode = 1 << 20,
        lrlBarcodeAztec = 1 << 21,
        lrlBarcodeMaxiCode = 1 << 22,
    }

    public enum CscLocatorBarcodeMode
    {
        FineReader,
        EnhancedBarcode,
        Both,
        CscLBC_GuaranteedReading
    }

    public enum CscLocatorBarcodeResultVoting
    {
        UseFRResult,
        UseEbcResult,
        UseBothResults
    }

    public enum CscBarcodeLocDespeckleMethod
    {
        CscBLDS_None,
        CscBLDS_LowLatencyZoomOut
    }

    [ComImport, Guid("AD1B21B1-92A9-4E08-9F8F-29A6539DCCA1"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscBarcodeLocator : ICscExtractionMethod
    {
        CscLocatorBarcodeType BarcodeTypes { get; set; }
        int BarcodeOrientations { get; set; }
        CscLocatorBarcodeMode BarcodeMode { get; set; }
        CscLocatorBarcodeResultVoting BarcodeResultVoting { get; set; }
        int BarcodeLengthMin { get; set; }
        int BarcodeLengthMax { get; set; }
        bool BarcodeRestrictLength { get; set; }
        bool BarcodeCheckSum { get; set; }
        bool CorrectSkew { get; set; }
        bool UseFastBinarization { get; set; }
        bool AutoDetect { get; set; }
        bool HighAccuracy { get; set; }
        CscBarcodeLocDespeckleMethod DespeckleMethod { get; set; }
        int Barcode1DMinLength { get; set; }
        string[] AllBarcodeTypes { get; }
        string[] AutoDetectBarcodeTypes { get; set; }
        string get_BarcodeTypeName(string BarcodeTypeId);
        void EnableBarcodeType(string BarcodeTypeId, bool Enable);
        bool IsBarcodeTypeEnabled(string BarcodeTypeId);
        string Code39 { get; }
        string Code39NoStartStop { get; }
        string DataMatrix { get; }
        string DataMatrixHighAccuracy { get; }
        string Pdf417 { get; }
        string Pdf417HighAccuracy { get; }
        string QR { get; }
        string QRHighAccuracy { get; }
    }

    [ComImport, Guid("499FDC34-C785-4FB5-B162-6EF8B0381FC9"), CoClass(typeof(CscBarcodeLocatorClass))]
    public interface CscBarcodeLocator : ICscBarcodeLocator
    {
    }

    public class CscBarcodeLocatorClass : ExtractionMethod, CscBarcodeLocator
    {
        private readonly HashSet<string> enabledTypes = new HashSet<string>();

        public CscBarcodeLocatorClass() : base("BarcodeLoc")
        {
        }

        public virtual CscLocatorBarcodeType BarcodeTypes { get; set; }
        public virtual int BarcodeOrientations { get; set; }
        public virtual CscLocatorBarcodeMode BarcodeMode { get; set; }
        public virtual CscLocatorBarcodeResultVoting BarcodeResultVoting { get; set; }
        public virtual int BarcodeLengthMin { get; set; }
        public virtual int BarcodeLengthMax { get; set; }
        public virtual bool BarcodeRestrictLength { get; set; }
        public virtual bool BarcodeCheckSum { get; set; }
        public virtual bool CorrectSkew { get; set; }
        public virtual bool UseFastBinarization { get; set; }
        public virtual bool AutoDetect { get; set; }
        public virtual bool HighAccuracy { get; set; }
        public virtual CscBarcodeLocDespeckleMethod DespeckleMethod { get; set; }
        public virtual int Barcode1DMinLength { get; set; }

        /// <summary>
        /// The type ids: one a flag of CscLocatorBarcodeType (its name without the prefix), and the variants that the
        /// newer settings add (Code 39 without start/stop characters, the high-accuracy 2D readers).
        /// </summary>
        public virtual string[] AllBarcodeTypes => Enum.GetNames(typeof(CscLocatorBarcodeType)).Where(name => name != nameof(CscLocatorBarcodeType.Auto))
            .Select(name => name.Substring("lrlBarcode".Length))
            .Concat(new[] { Code39NoStartStop, DataMatrixHighAccuracy, Pdf417HighAccuracy, QRHighAccuracy }).ToArray();

        public virtual string[] AutoDetectBarcodeTypes { get; set; } = new string[0];

        public virtual string get_BarcodeTypeName(string BarcodeTypeId) => BarcodeTypeId;

        /// <summary>The locator type's icon, which its dialog shows: the system's application icon here.</summary>
        public override nint this[bool Valid] => SystemIcons.Application.Handle;

        public virtual void EnableBarcodeType(string BarcodeTypeId, bool Enable)
        {
            if (Enable)
            {
                enabledTypes.Add(BarcodeTypeId);
            }
            else
            {
                enabledTypes.Remove(BarcodeTypeId);
            }
        }

        public virtual bool IsBarcodeTypeEnabled(string BarcodeTypeId) => enabledTypes.Contains(BarcodeTypeId);

        public virtual string Code39 => "Code39";
        public virtual string Code39NoStartStop => "Code39NoStartStop";
        public virtual string DataMatrix => "DataMatrix";
        public virtual string DataMatrixHighAccuracy => "DataMatrixHighAccuracy";
        public virtual string Pdf417 => "PDF417";
        public virtual string Pdf417HighAccuracy => "PDF417HighAccuracy";
        public virtual string QR => "QRCode";
        public virtual string QRHighAccuracy => "QRCodeHighAccuracy";
    }
}
