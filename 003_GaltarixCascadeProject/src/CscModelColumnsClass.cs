/*
 * Wraps a COM collection of model columns that managed code can extend with Add, reorder with
 * Move, shrink with RemoveByIndex, query by ID with ItemIDExists and update with SwapGCID. Every
 * method is forwarded by the runtime to the COM object.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("AC03294D-3F22-451B-9B6A-8247C67C0132")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CscModelColumnsClass : ICscModelColumns, CscModelColumns {

        [DispId(2)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([In] int Index);

        [DispId(5)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscModelColumn pNewModelColumn);

        [DispId(6)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Move([In] int From, [In] int To);

        /// <summary>
        /// ItemIDExists looks up by an int ID, a key separate from the position used by
        /// RemoveByIndex and Move.
        /// </summary>
        [DispId(7)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool ItemIDExists([In] int ID);

        /// <summary>
        /// Both arguments are plain ints passed by value, and any failing HRESULT from the swap
        /// surfaces as an exception.
        /// </summary>
        [DispId(8)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void SwapGCID([In] int OldGCID, [In] int NewGCID);
    }
}
