/*
 * Declares the COM dual interface for an ordered list of CscXDocNamedEntity objects, with the same
 * members as the mentions list: append, insert at a position and remove by index.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("2F1599D0-D57F-4910-96F3-B17189840A47"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscXDocNamedEntities
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocNamedEntity pXDocNamedEntity);
        /// <summary>
        /// The index comes before the entity, as in ICscXDocMentions.Insert; swapping the arguments
        /// would not compile because the types differ.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Insert([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] CscXDocNamedEntity pXDocNamedEntity);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
    }
}
