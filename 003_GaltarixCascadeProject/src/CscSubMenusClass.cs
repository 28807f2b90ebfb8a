/*
 * Wraps a native submenu collection that is looked up by string key, grown by Add, shrunk by
 * Remove and emptied by Clear, with each call forwarded by COM interop.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("B1B59513-AB2D-410C-98A7-6BDD7D0EFCDF")]
    public class CscSubMenusClass : ICscSubMenus, CscSubMenus
    {
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSubMenu get_ItemByKey([In, MarshalAs(UnmanagedType.BStr)] string Key);

        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscSubMenu pSubMenu);
        /// <summary>
        /// Remove takes an int index even though lookup is by key, so a caller holding only a key
        /// has no remove-by-key member here.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Remove([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Clear();
    }
}
