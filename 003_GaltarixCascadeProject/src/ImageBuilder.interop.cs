/*
 * Declares managed wrappers for creating and calling COM objects, along with enums of fixed
 * numeric values. Each wrapper class is marked ComImport and its methods are InternalCall externs,
 * so none has a managed body. The runtime creates the COM object from the class Guid and routes
 * each call to it, marshalling strings as BSTRs. The two formatter classes share one layout of
 * DispIds 4 through 20, and the container class also exposes a COM event source.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 2 is the FCanCreate flag and ClassInterface 0 is ClassInterfaceType.None. The
    /// class can therefore be created with new, but no class interface is generated, so members are
    /// reached through the interfaces it implements.
    /// </summary>
    [ComImport, TypeLibType((short) 2), Guid("40A4ECA3-6176-411E-80C3-A0F9FA28DB68"), ClassInterface((short) 0)]
    public class CscNumberFormatterClass : ICscNumberFormatter, CscNumberFormatter
    {
        /// <summary>
        /// The input string goes across as a BSTR, and the two out BSTRs are converted back to
        /// managed strings. The bool result arrives alongside both out strings, so callers read the
        /// three together.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

        /// <summary>
        /// TypeLibFunc 0x40 is the FHidden flag. This member and each later dummy member are hidden
        /// from type-library browsers, yet they still hold DispIds 9 through 20; none takes
        /// arguments or returns a value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(9)]
        public virtual extern void dummy9();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(10)]
        public virtual extern void dummy10();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(11)]
        public virtual extern void dummy11();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(12)]
        public virtual extern void dummy12();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(13)]
        public virtual extern void dummy13();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(14)]
        public virtual extern void dummy14();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(15)]
        public virtual extern void dummy15();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(16)]
        public virtual extern void dummy16();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(17)]
        public virtual extern void dummy17();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(18)]
        public virtual extern void dummy18();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(19)]
        public virtual extern void dummy19();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(20)]
        public virtual extern void dummy20();
    }

    /// <summary>
    /// Numbering starts at 1, so default(CscOperatorType), which is 0, matches no named operator. A
    /// zeroed value therefore shows as 0 rather than CscEqual.
    /// </summary>
    public enum CscOperatorType
    {
        CscEqual = 1,
        CscNotEqual = 2,
        CscGreaterThan = 3,
        CscLessThan = 4,
        CscGreaterEqual = 5,
        CscLessEqual = 6,
        CscLessGreater = 7,
        CscLike = 8
    }

    /// <summary>
    /// The ComSourceInterfaces string names the event interface, ending with the null characters
    /// that end that list. Together with _ICscPPGContainerEvents_Event, it lets managed handlers
    /// added to those events be hooked to the COM object's outgoing calls.
    /// </summary>
    [ComImport, ComSourceInterfaces("Galtarix.Cascade.Project._ICscPPGContainerEvents\x0000\x0000"), ClassInterface((short) 0), TypeLibType((short) 2), Guid("12E9039A-7798-4117-AE71-09B3BC5AED0C")]
    public class CscPPGContainerClass : ICscPPGContainer, CscPPGContainer, _ICscPPGContainerEvents_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)]
        public virtual extern void Apply();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020003)]
        public virtual extern void RemovePPG(bool bApplyChanges);
    }

    /// <summary>
    /// Carries the same attributes and DispIds 4 through 20 as CscNumberFormatterClass, so the same
    /// member calls use the same dispatch numbers on either formatter. Only the Guid, and so the
    /// COM class that gets created, differs.
    /// </summary>
    [ComImport, TypeLibType((short) 2), Guid("E6A7CD34-5995-42AD-8AA1-83DA0DAF9479"), ClassInterface((short) 0)]
    public class CscPercentageFormatterClass : ICscPercentageFormatter, CscPercentageFormatter
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(9)]
        public virtual extern void dummy9();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(10)]
        public virtual extern void dummy10();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(11)]
        public virtual extern void dummy11();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(12)]
        public virtual extern void dummy12();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(13)]
        public virtual extern void dummy13();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(14)]
        public virtual extern void dummy14();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(15)]
        public virtual extern void dummy15();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(16)]
        public virtual extern void dummy16();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(17)]
        public virtual extern void dummy17();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(18)]
        public virtual extern void dummy18();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(19)]
        public virtual extern void dummy19();

        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(20)]
        public virtual extern void dummy20();
    }

    /// <summary>
    /// Values 4 and 5 are skipped, so an integer 4 or 5 cast to this enum matches no named member,
    /// and Enum.IsDefined returns false for it. Zero is CscPhotometricMinIsWhite, which is
    /// therefore also the default value.
    /// </summary>
    public enum CscPhotometricInterpretation
    {
        CscPhotometricMinIsWhite = 0,
        CscPhotometricMinIsBlack = 1,
        CscPhotometricRGB = 2,
        CscPhotometricPALETTE = 3,
        CscPhotometricYCBCR = 6
    }

    /// <summary>
    /// As in CscOperatorType, numbering starts at 1, so the default value 0 is not a named planar
    /// configuration.
    /// </summary>
    public enum CscPlanarConfig
    {
        CscPlanarConfigContig = 1,
        CscPlanarConfigSeparate = 2
    }
}
