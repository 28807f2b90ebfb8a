/*
 * Declares the COM dual interface for a list of CscXDocLine objects, with append, remove-by-index
 * and clear forwarded to the COM object.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("5FAC77F9-7EEE-4C1C-BC43-6B31BC776354"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocLines
    {
        /// <summary>
        /// The parameter is named pWord but is typed CscXDocLine, so only line objects can be
        /// appended.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocLine pWord);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
    }
}
