/*
 * Imports a creatable COM collection of localizable names keyed by a language ID string, with
 * removal by position; every member is extern, so calls run in the COM object. Three of the four
 * members here are marked FHidden, which leaves get_ItemByLangID as the one shown in type-library
 * browsers.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport()]
    [Guid("4E03434D-D01B-427C-9A5B-9FEB8E5E28FF")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscLocalizableNamesClass : ICscLocalizableNames, CscLocalizableNames {
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void RemoveByIndex([In] int Index);
        
        /// <summary>
        /// Takes the same LangID string as get_ItemByLangID, so it can be checked before that
        /// lookup.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern bool ItemExists([In] [MarshalAs(UnmanagedType.BStr)] string LangID);
        
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void Add([In] [MarshalAs(UnmanagedType.Interface)] CscLocalizableName pNewLocalizableName);
        
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocalizableName get_ItemByLangID([In] [MarshalAs(UnmanagedType.BStr)] string LangID);
    }
}
