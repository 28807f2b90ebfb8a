/*
 * Wraps an unmanaged COM collection that keeps tabs in order. Tabs are appended with Add, placed
 * at a position with Insert, reordered with Move and removed by index.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [TypeLibType((TypeLibTypeFlags.FCanCreate)), ClassInterface(ClassInterfaceType.None), Guid("70E06107-5A42-4E02-9493-FD68BF4A89B1")]
    [ComImport()]
    public partial class CscValidationTabsClass : ICscValidationTabs, CscValidationTabs {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface), In] CscValidationTab pNewTab);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] int Index);
        /// <summary>
        /// Both arguments are positions, like the index that Remove and Insert take.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern void Move([In] int From, [In] int To);
        /// <summary>
        /// The tab comes first and the position second.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Insert([MarshalAs(UnmanagedType.Interface), In] CscValidationTab pTab, [In] int Index);
    }
}
