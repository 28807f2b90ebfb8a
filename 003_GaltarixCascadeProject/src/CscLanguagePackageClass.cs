/*
 * Imports a creatable COM class that keeps two separate string lists, header lines and non-header
 * lines, each with its own add, get-by-position, delete-by-position and clear member. Whole
 * packages move through Save, the hidden Load and ImportFromFile, each taking a path as a BSTR.
 * All members are extern, so every call runs in the COM object and a failing HRESULT arrives as an
 * exception.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport()]
    [Guid("5DAE800D-0663-4BD1-96C6-34DC38FE4C1E")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscLanguagePackageClass : ICscLanguagePackage, CscLanguagePackage {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Save([In] [MarshalAs(UnmanagedType.BStr)] string path);
        
        /// <summary>
        /// FHidden keeps Load out of type-library browsing while leaving it callable from .NET and
        /// from late-bound code.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void Load([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// Adds to the header list; AddNonHeader feeds the other list, so mixing the two up puts
        /// text in the wrong list.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddHeader([In] [MarshalAs(UnmanagedType.BStr)] string HeaderText);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void AddNonHeader([In] [MarshalAs(UnmanagedType.BStr)] string NonHeaderText);
        
        /// <summary>
        /// Returns a BSTR marshalled to a .NET string; Index is a position in the header list.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetHeaderLine([In] int Index);
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetNonHeaderLine([In] int Index);
        
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void DeleteHeaderLine([In] int Index);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void DeleteNonHeaderLine([In] int Index);
        
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ClearHeaderLines();
        
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ClearNonHeaderLines();
        
        /// <summary>
        /// Takes a file name like Load, but under its own DispId, 19.
        /// </summary>
        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ImportFromFile([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
    }
}
