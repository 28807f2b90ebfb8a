/*
 * Declares a COM-imported collection of document nodes in which every member is extern. Each call
 * is forwarded through interop to the COM object created from the class's GUID, and the managed
 * class keeps no state of its own.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("EF74724F-ED6A-4DD2-AE9D-7DE1ED276257")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscDocNodesClass : ICscDocNodes, CscDocNodes
    {
        
        // Methods
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Append([MarshalAs(UnmanagedType.Interface)] CscDocNode pDocNode);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Insert([MarshalAs(UnmanagedType.Interface)] CscDocNode pDocNode, int Index);
        
        /// <summary>
        /// Both indexes pass unchanged to the COM object, and the COM object alone decides what an
        /// out-of-range index does.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void Move(int FromIndex, int ToIndex);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void Remove(int Index);
        
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
    }
}
