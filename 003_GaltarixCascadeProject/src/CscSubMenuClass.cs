/*
 * Wraps a creatable native submenu object whose one declared method passes a CscLocalizations
 * interface pointer to the native side for the caption.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("43636390-D72C-4A0F-80F7-9E7C24D1B1A9")]
    public partial class CscSubMenuClass : ICscSubMenu, CscSubMenu
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void SetCaptionLocalizations([In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pVal);
    }
}
