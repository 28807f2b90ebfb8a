/*
 * Declares a runtime-callable wrapper for a COM localization collection: each extern InternalCall
 * method on this ComImport class is forwarded by the runtime to the COM object, with .NET strings
 * converted to BSTRs and back. Text entries are keyed by a language ID string, and GetClone
 * returns another CscLocalizations interface pointer from the COM side.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The Guid is the COM class ID the runtime uses when new creates an instance;
    /// ClassInterfaceType.None means no class interface is generated, so members are reached
    /// through the implemented interfaces.
    /// </summary>
    [ComImport()]
    [Guid("F6497582-d446-47b1-81b7-07297a82484f")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscLocalizationsClass : ICscLocalizations, CscLocalizations {
        
        /// <summary>
        /// The result is marshaled from a BSTR, so a null BSTR from the COM side arrives here as a
        /// null string.
        /// </summary>
        [DispId(2)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern string GetLocalization([In] [MarshalAs(UnmanagedType.BStr)] string LangID, [In] bool bUseFallBack);
        
        [DispId(3)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void AddLocalization([In] [MarshalAs(UnmanagedType.BStr)] string Localization, [In] [MarshalAs(UnmanagedType.BStr)] string LangID);
        
        [DispId(4)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();

        /// <summary>
        /// The get_ prefix with SpecialName follows the accessor form of a parameterized property
        /// named IsDefined; from C# it is called as an ordinary method with a LangID argument.
        /// </summary>
        [SpecialName()]
        [DispId(6)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern bool get_IsDefined([In] [MarshalAs(UnmanagedType.BStr)] string LangID);

        /// <summary>
        /// FHidden keeps GetClone out of type-library browsers; the result comes back as a COM
        /// interface pointer wrapped as CscLocalizations.
        /// </summary>
        [DispId(8)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern CscLocalizations GetClone();
    }
}
