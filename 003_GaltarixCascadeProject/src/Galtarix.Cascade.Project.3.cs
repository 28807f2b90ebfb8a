/*
 * Declares a COM-imported dual interface through which managed code calls a number formatter that
 * extends ICscFieldFormatter. Each formatting method passes one kind of value to the COM object
 * and gets back a bool: raw text, a document field, a folder field, a validation item or a table
 * cell. Callers can reach these methods either through vtable slots or through their DispIds.
 * Vtable slot order follows declaration order, so the members must stay in this order.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project {
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("8B04DC32-C8C1-4288-925A-B2AE68E04AD1")]
    [ComImport]
    public partial interface ICscNumberFormatter : ICscFieldFormatter
    {
        /// <summary>
        /// The COM side returns both out strings as BSTRs, along with the bool result.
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
        /// These hidden methods, DispIds 9 to 20, still occupy vtable slots. Deleting or moving any
        /// of them shifts the slots of the members after it and breaks vtable-bound calls.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(9)]
        void dummy9();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(10)]
        void dummy10();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(11)]
        void dummy11();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(12)]
        void dummy12();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(13)]
        void dummy13();

        [DispId(14)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy14();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(15)]
        void dummy15();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(16)]
        void dummy16();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(17)]
        void dummy17();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(18)]
        void dummy18();

        [DispId(19)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void dummy19();

        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(20)]
        void dummy20();
    }
}
