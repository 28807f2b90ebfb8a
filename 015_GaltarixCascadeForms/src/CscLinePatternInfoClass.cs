/*
 * Declares a creatable COM coclass holding an indexed set of lines, read with GetLine and extended
 * with AddLine, both as CscLineInfo interfaces.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("5ED7881E-7BE5-499D-9288-D2877D4B185C")]
    public partial class CscLinePatternInfoClass : ICscLinePatternInfo, CscLinePatternInfo
    {
        /// <summary>
        /// Index is passed on unchecked, and the COM object decides which values are valid.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(10)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLineInfo GetLine(int Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        public virtual extern void AddLine([MarshalAs(UnmanagedType.Interface)] CscLineInfo pLineInfo);
    }
}
