/*
 * Wraps a COM collection of document structure rules, with every member extern and forwarded
 * through interop to the COM object named by the GUID. Strings travel as BSTRs and rules as
 * ICscDocStructureRule interface pointers. Remove and Replace address an item by its position,
 * while ItemExists, Rename and RemoveByName address it by its name.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [Guid("E44542D5-C925-4F0D-B68D-4025352911C6")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public partial class CscDocStructureRulesClass : ICscDocStructureRules, CscDocStructureRules
    {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([MarshalAs(UnmanagedType.Interface), In()] ICscDocStructureRule pNewRule);
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In()] int Index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void Replace([In()] int Index, [MarshalAs(UnmanagedType.Interface), In()] ICscDocStructureRule pDocStructureRule);
        
        /// <summary>
        /// ItemExists gives a boolean check on a name, which a caller can make before calling
        /// Rename or RemoveByName.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern bool ItemExists([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Rename([In(), MarshalAs(UnmanagedType.BStr)] string OldName, [In(), MarshalAs(UnmanagedType.BStr)] string NewName);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void RemoveByName([In(), MarshalAs(UnmanagedType.BStr)] string Name);
    }
}
