/*
 * Declares a creatable COM coclass for a collection of OMR fields, added as CscOMRField interfaces
 * and removed by int index.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("4ABDA1FA-F2A1-4278-A34E-89CE81E637C6")]
    public class CscOMRFieldsClass : ICscOMRFields, CscOMRFields
    {
        /// <summary>
        /// A CscOMRFieldClass instance can be passed here, since that class implements CscOMRField.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscOMRField pNewField);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
        public virtual extern void Remove([In] int Index);
    }
}
