/*
 * Wraps a COM registry of extraction methods, in which each entry has both an integer index and a
 * name. get_ItemIndex turns a name into an index, and the index-based getters read that entry's
 * display name, description and its CanLocate and CanExtract flags. CreateExtractionMethod builds
 * an ICscExtractionMethod from a name. All members are extern and are forwarded to the COM object.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [Guid("CFF9CD07-92EC-430E-AC3D-DF6F97CFE915")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport()]
    public partial class CscExtractionMethodRegistryClass : ICscExtractionMethodRegistry, CscExtractionMethodRegistry
    {
        
        // Properties
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_DisplayName([In()] int Index);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_Description([In()] int Index);
        
        // Methods
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern ICscExtractionMethod CreateExtractionMethod([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// ItemExists returns a boolean for a name, so a caller can check the name before passing
        /// it to get_ItemIndex or CreateExtractionMethod.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern bool ItemExists([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(7)]
        public virtual extern int get_ItemIndex([In(), MarshalAs(UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Refresh takes no input and returns nothing, so it gives the caller no sign of whether
        /// any entries changed.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void Refresh();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(9)]
        public virtual extern bool get_CanLocate([In()] int Index);
        
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        public virtual extern bool get_CanExtract([In()] int Index);
    }
}
