/*
 * Declares the COM dual interface for a keyword list, with members to clear it, add a
 * CscXDocKeyword and delete an entry by position.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("F6151105-8789-416B-93CC-28AB9198CA38"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocKeywords
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
        void Clear();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Add([MarshalAs(UnmanagedType.Interface)] CscXDocKeyword pKeyword);
        /// <summary>
        /// Removal here is named Delete rather than Remove, and late-bound callers reach it through
        /// DispId 4.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Delete(int Index);
    }
}
