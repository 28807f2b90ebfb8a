/*
 * Declares the COM dual interface for an ordered list of document-info objects. Callers can add or
 * insert an existing CscXDocInfo, one built from an XDocument file name, or one built from a
 * CscXDocument, and can reorder or remove entries by index. The ...ByFilename and ...ByXDoc
 * members return the CscXDocInfo they place in the list, while Add and Insert return nothing.
 */
namespace Galtarix.Cascade.XDoc
{
    using System;
    using System.CodeDom.Compiler;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("BC49A347-3A12-4196-93D9-5DA644B6C508")]
    public partial interface ICscXDocInfos
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDocInfo);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Remove([In] int Index);
        /// <summary>
        /// Here the object comes before the index, the reverse of Insert on ICscXDocMentions and
        /// ICscXDocNamedEntities.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void Insert([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDoc, [In] int Index);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocInfo AddByFilename([In, MarshalAs(UnmanagedType.BStr)] string XDocFileName);
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        CscXDocInfo InsertByFilename([In, MarshalAs(UnmanagedType.BStr)] string XDocFileName, [In] int Index);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocInfo AddByXDoc([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        CscXDocInfo InsertByXDoc([In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [In] int Index);
        /// <summary>
        /// Move works between two positions in this list, while MoveInto takes a CscXDocInfo and a
        /// target index.
        /// </summary>
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        void Move([In] int OldIndex, [In] int NewIndex);
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        void MoveInto([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pDoc, [In] int Index);
        /// <summary>
        /// FHidden only hides this member from type-library browsing; it stays callable and returns
        /// a CscXDocInfo like the other ...ByFilename members.
        /// </summary>
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscXDocInfo CreateByFilename([In, MarshalAs(UnmanagedType.BStr)] string XDocFileName, [In] int Index);
    }
}
