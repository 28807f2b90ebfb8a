/*
 * Exposes the COM formatter for VAT ID fields, which derives from ICscFieldFormatter. It has
 * formatting entry points for raw text, a document field, a folder field, a validation item and a
 * table cell. Each entry point returns a bool taken from the COM retval. The text form also
 * returns the formatted string and an error description through out parameters.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;


namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// The formatting members are declared here even though the type derives from
    /// ICscFieldFormatter, because the runtime lays out a ComImport interface's vtable only from
    /// the members that interface declares itself.
    /// </summary>
    [ComImport]
    [TypeLibType(4288)]
    [Guid("6D29109C-0831-4A84-8D1D-C41BDB0B459D")]
    public interface ICscVatIDFormatter : ICscFieldFormatter
    {
        /// <summary>
        /// Both out strings arrive as BSTRs allocated on the COM side. The runtime converts them to
        /// managed strings and frees the originals.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        bool FormatFieldText(
      [MarshalAs(UnmanagedType.BStr)] string FieldText,
      [MarshalAs(UnmanagedType.BStr)] out string FormattedText,
      [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        bool FormatFolderField(
      [MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        bool FormatValItem(
      [MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        bool FormatTableCell(
      [MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);
        /// <summary>
        /// The dummy members up to dummy20 are hidden (TypeLibFunc 64 is FHidden). They occupy
        /// DispIds 9 to 20 and the matching vtable slots in declaration order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        [TypeLibFunc(64)]
        void dummy9();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(64)]
        [DispId(10)]
        void dummy10();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        [TypeLibFunc(64)]
        void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(64)]
        [DispId(12)]
        void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        [TypeLibFunc(64)]
        void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(64)]
        [DispId(14)]
        void dummy14();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        [TypeLibFunc(64)]
        void dummy15();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(64)]
        [DispId(16)]
        void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        [TypeLibFunc(64)]
        void dummy17();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        [TypeLibFunc(64)]
        void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(64)]
        [DispId(19)]
        void dummy19();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(64)]
        [DispId(20)]
        void dummy20();
    }
}
