/*
 * Declares the COM dual interface for appending, inserting and removing CscXDocPage objects. All
 * three members are flagged FHidden, so type-library browsers do not list them, though they stay
 * callable.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("B8BA6B34-46E4-42D8-ABEC-2E0637BCF7CA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocPages
    {
        [TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocPage pPage);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void Remove([In] int Index);
        /// <summary>
        /// The page comes before its target index here, unlike Insert on the mentions and
        /// named-entity lists.
        /// </summary>
        [DispId(4), TypeLibFunc(TypeLibFuncFlags.FHidden), MethodImpl(MethodImplOptions.InternalCall)]
        void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocPage pPage, [In] int Index);
    }
}
