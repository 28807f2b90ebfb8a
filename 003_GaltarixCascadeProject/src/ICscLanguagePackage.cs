/*
 * Declares the dual COM interface for a language package that keeps two separate lists of text
 * lines, header and non-header. Each list has add, get, delete-by-index and clear calls, and Save,
 * Load and ImportFromFile each take a path as a BSTR.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport, Guid("AC7C4DA7-FE3D-4A82-814E-F53F8A597D47"), InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscLanguagePackage
    {
        [DispId(1)]
        void Save([In, MarshalAs(UnmanagedType.BStr)] string path);
        /// <summary>
        /// FHidden only hides Load from type browsers; it remains callable through the vtable and
        /// by DispId 3.
        /// </summary>
        [DispId(3), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(4)]
        void AddHeader([In, MarshalAs(UnmanagedType.BStr)] string HeaderText);
        [DispId(5)]
        void AddNonHeader([In, MarshalAs(UnmanagedType.BStr)] string NonHeaderText);
        [DispId(8)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetHeaderLine([In] int Index);
        [DispId(9)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetNonHeaderLine([In] int Index);
        [DispId(10)]
        void DeleteHeaderLine([In] int Index);
        [DispId(11)]
        void DeleteNonHeaderLine([In] int Index);
        [DispId(14)]
        void ClearHeaderLines();
        [DispId(15)]
        void ClearNonHeaderLines();
        [DispId(19)]
        void ImportFromFile([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    }
}
