/*
 * Declares the COM dual interface for an ordered list of CscXDocMention objects, with members to
 * append, insert at a position and remove by index.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("DD89840B-F26C-4B12-B27F-0C6F8C25AB48")]
    public partial interface ICscXDocMentions
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void Append([In, MarshalAs(UnmanagedType.Interface)] CscXDocMention pXDocMention);
        /// <summary>
        /// The index comes first here, the opposite of ICscXDocPages.Insert and
        /// ICscXDocInfos.Insert.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void Insert([In] int Index, [MarshalAs(UnmanagedType.Interface), In] CscXDocMention pXDocMention);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] int Index);
    }
}
