/*
 * Binds a native VAT ID formatter through COM interop, and the runtime forwards every extern
 * member to the object registered under the Guid. The formatter works either on raw text or on
 * document objects passed as interface pointers: a field, a folder field, a validation item or a
 * table cell. Text formatting hands back the formatted text and an error description through out
 * parameters. Each formatting call returns a bool.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType((short) 2), Guid("355FB8F7-A11F-41AE-889F-6F30ABE7DC2E"), ComImport]
    public partial class CscVatIDFormatterClass : ICscVatIDFormatter, CscVatIDFormatter
    {
        /// <summary>
        /// Both out strings come back as BSTRs that the marshaller turns into .NET strings, so
        /// callers read the result and any error text from them alongside the returned bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool FormatFieldText([MarshalAs(UnmanagedType.BStr)] string FieldText, [MarshalAs(UnmanagedType.BStr)] out string FormattedText, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        public virtual extern bool FormatField([MarshalAs(UnmanagedType.Interface)] CscXDocField pField);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FormatFolderField([MarshalAs(UnmanagedType.Interface)] CscXFolderField pFolderField);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern bool FormatValItem([MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool FormatTableCell([MarshalAs(UnmanagedType.Interface)] CscXDocTableCell pTableCell);
        /// <summary>
        /// The dummy methods carry TypeLibFunc 0x40, the hidden flag, so type-library browsers do
        /// not list them. Their DispIds run from 9 to 20, straight after FormatTableCell's 8.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40)]
        public virtual extern void dummy9();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10), TypeLibFunc(0x40)]
        public virtual extern void dummy10();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40), DispId(11)]
        public virtual extern void dummy11();
        [TypeLibFunc(0x40), DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy12();
        [DispId(13), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14), TypeLibFunc(0x40)]
        public virtual extern void dummy14();
        [TypeLibFunc(0x40), DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy15();
        [DispId(0x10), TypeLibFunc(0x40), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40), DispId(0x11)]
        public virtual extern void dummy17();
        [DispId(0x12), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40)]
        public virtual extern void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40), DispId(0x13)]
        public virtual extern void dummy19();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40), DispId(20)]
        public virtual extern void dummy20();
    }
}
