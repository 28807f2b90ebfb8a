/*
 * Declares a creatable COM class whose members are all extern and implemented by the runtime, so
 * each call goes to the COM object behind it and a failing HRESULT comes back as an exception.
 * Items are reached both by integer ID and by position: get_ItemID turns a position into an ID,
 * which get_ItemByID, ItemExists and RemoveByID then accept.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport()]
    [Guid("B6AE7B07-0105-4F0E-8A4B-EAF550CB05DB")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscGlobalColumnsClass : ICscGlobalColumns, CscGlobalColumns {
        /// <summary>
        /// Takes an ID, not a position, so ItemExists can be used to check it first.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscGlobalColumn get_ItemByID([In] int ID);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RemoveByIndex([In] int Index);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void RemoveByID([In] int ID);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ItemExists([In] int ID);
        
        /// <summary>
        /// Returns the ID stored at a position, which links position-based loops to the ID-based
        /// members.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int get_ItemID([In] int Index);
        
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscGlobalColumn Create();
        
        /// <summary>
        /// FHidden keeps this out of type-library browsing, though it can still be called.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void CopyFrom([In] [MarshalAs(UnmanagedType.Interface)] CscProject pProject);
    }
}
