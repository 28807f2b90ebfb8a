/*
 * Wraps a COM collection of main menus: Add takes a CscMainMenu interface pointer, Remove takes an
 * integer position and Clear empties the list. The calls are forwarded by the runtime to the COM
 * object, which holds the entries.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("5F4B58B1-7CB9-4D37-BE44-024D78B2AE29")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CscMainMenusClass : ICscMainMenus, CscMainMenus {
        
        [DispId(1)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(2)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscMainMenu pMainMenu);

        /// <summary>
        /// Remove works by position only; no lookup by name is declared for this collection.
        /// </summary>
        [DispId(3)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] int Index);
    }
}
