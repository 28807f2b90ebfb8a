/*
 * Declares a COM dual interface extending ICscFieldFormatter. Its methods format a raw text, a
 * document field, a folder field, a validation item or a table cell, each returning a bool. The
 * base methods are redeclared with new so that calls through this interface bind to these
 * declarations at DispIds 4 to 8 and to their vtable positions.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("DC41EABE-5936-4E20-95AF-911399DA53BF")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptFormatter : ICscFieldFormatter
    {
        /// <summary>
        /// The formatted text and an error description come back through two out BSTR parameters
        /// alongside the bool result.
        /// </summary>
        [DispId(4)]
        new bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [DispId(5)]
        new bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
        [DispId(6)]
        new bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);
        [DispId(7)]
        new bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);
        [DispId(8)]
        new bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);
        /// <summary>
        /// dummy9 through dummy20 occupy DispIds 9 to 20 and the matching vtable slots. Removing or
        /// reordering them changes the layout this declaration presents to the COM object.
        /// </summary>
        [TypeLibFunc(64)]
        [DispId(9)]
        void dummy9();
        [TypeLibFunc(64)]
        [DispId(10)]
        void dummy10();
        [TypeLibFunc(64)]
        [DispId(11)]
        void dummy11();
        [TypeLibFunc(64)]
        [DispId(12)]
        void dummy12();
        [TypeLibFunc(64)]
        [DispId(13)]
        void dummy13();
        [TypeLibFunc(64)]
        [DispId(14)]
        void dummy14();
        [TypeLibFunc(64)]
        [DispId(15)]
        void dummy15();
        [TypeLibFunc(64)]
        [DispId(16)]
        void dummy16();
        [TypeLibFunc(64)]
        [DispId(17)]
        void dummy17();
        [TypeLibFunc(64)]
        [DispId(18)]
        void dummy18();
        [TypeLibFunc(64)]
        [DispId(19)]
        void dummy19();
        [TypeLibFunc(64)]
        [DispId(20)]
        void dummy20();
    }
}
