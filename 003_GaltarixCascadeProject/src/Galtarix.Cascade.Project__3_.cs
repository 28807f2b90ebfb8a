/*
 * Declares a COM-imported dual interface through which managed code drives a percentage formatter
 * derived from ICscFieldFormatter. Raw text, document fields, folder fields, validation items and
 * table cells each go to their own formatting call, and every call returns a bool. Its DispIds 4
 * to 20 match those of ICscNumberFormatter, so late-bound code can call either interface with the
 * same ids.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project {
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("B5B4F113-62A1-4767-9BEE-71E9B2AB4A77")]
    [ComImport]
    public partial interface ICscPercentageFormatter : ICscFieldFormatter
    {
        /// <summary>
        /// FieldText is passed in as a BSTR, and FormattedText and ErrDescription come back as
        /// BSTRs through out parameters.
        /// </summary>
        [DispId(4)]
        bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        [DispId(5)]
        bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);

        [DispId(6)]
        bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);

        [DispId(7)]
        bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);

        [DispId(8)]
        bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);

        /// <summary>
        /// Declaration order fixes the vtable slots, so these hidden members with DispIds 9 to 20
        /// must keep their places and their count. Otherwise vtable calls would not land on the
        /// right methods.
        /// </summary>
        [DispId(9)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy9();

        [DispId(10)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy10();

        [DispId(11)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy11();

        [DispId(12)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy12();

        [DispId(13)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy13();

        [DispId(14)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy14();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(15)]
        void dummy15();

        [DispId(16)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy16();

        [DispId(17)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy17();

        [DispId(18)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy18();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(19)]
        void dummy19();

        [DispId(20)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy20();
    }
}
