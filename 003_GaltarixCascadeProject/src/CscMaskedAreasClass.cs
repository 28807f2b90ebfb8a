/*
 * Wraps a COM collection of masked areas with two operations: Add passes a CscMaskedArea to the
 * COM object as an interface pointer and Remove drops an entry by integer position. Neither call
 * returns a value, so errors reach the caller only as exceptions from failing HRESULTs.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("91ef6b21-48b3-4700-97fa-2842d141f2e2")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CscMaskedAreasClass : ICscMaskedAreas, CscMaskedAreas {
        
        [DispId(1)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscMaskedArea pNewZone);
        
        [DispId(2)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] int Index);
    }
}
