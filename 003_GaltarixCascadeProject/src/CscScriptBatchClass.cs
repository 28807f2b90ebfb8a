/*
 * Wraps a COM batch object whose extern methods restructure pages, documents and folders. The
 * class declares no fields, so all state sits in the COM object that each call is forwarded to.
 * Page methods take a CscXDocInfo plus page indexes, while document and folder methods take a
 * parent CscXFolder plus child indexes. Each Move...To and Copy...To method takes separate source
 * and destination containers where its shorter sibling works inside one.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// ComSourceInterfaces names _ICscScriptBatchEvents as the event source, and the trailing \0\0
	/// ends its null-separated list of names. Implementing _ICscScriptBatchEvents_Event is what
	/// lets managed handlers subscribe through COM connection points.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("Galtarix.Cascade.Project._ICscScriptBatchEvents\0\0")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[Guid("460ED07B-96AC-445D-8C2F-6DFBD1C2F895")]
	[ClassInterface(ClassInterfaceType.None)]
	public class CscScriptBatchClass : CscScriptBatch, ICscScriptBatch, _ICscScriptBatchEvents_Event
	{
		/// <summary>
		/// ClassName crosses as a BSTR, and bValidate is marshaled by default as a COM VARIANT_BOOL
		/// rather than a one-byte value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(1)]
		public virtual extern void ChangeClass([MarshalAs(UnmanagedType.BStr), In] string ClassName, [MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [In] bool bValidate);

		/// <summary>
		/// PageIndex is passed by value and interpreted only on the COM side. If that side rejects
		/// it with a failing HRESULT, the runtime raises an exception because no PreserveSig is
		/// set.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(2)]
		public virtual extern void DeletePage([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [In] int PageIndex);

		/// <summary>
		/// Both positions refer to pages inside the one pXDocInfo. MovePageTo below takes separate
		/// source and destination documents.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(3)]
		public virtual extern void MovePage([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(4)]
		public virtual extern void MovePageTo([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);

		/// <summary>
		/// Same parameter shape as MovePage, with both indexes inside one document.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(5)]
		public virtual extern void CopyPage([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);

		/// <summary>
		/// Same four-argument shape as MovePageTo, source document and index first, then
		/// destination document and index.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(6)]
		public virtual extern void CopyPageTo([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);

		/// <summary>
		/// Takes two document objects and no index, so where the merged pages end up is decided
		/// entirely by the COM object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(7)]
		public virtual extern void MergeDocuments([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pFirstXDocInfo, [MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pSecondXDocInfo);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(8)]
		public virtual extern void SplitDocumentAfterPage([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [In] int PageIndex);

		/// <summary>
		/// Documents are addressed by position inside a parent CscXFolder, not by their
		/// CscXDocInfo, so the caller needs the containing folder and the document's index in it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(9)]
		public virtual extern void DeleteDocument([MarshalAs(UnmanagedType.Interface), In] CscXFolder pXFolder, [In] int DocIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(10)]
		public virtual extern void MoveDocument([MarshalAs(UnmanagedType.Interface), In] CscXFolder pXFolder, [In] int FromIndex, [In] int ToIndex);

		/// <summary>
		/// Source folder and index come first, destination folder and index second, matching the
		/// other ...To methods.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(11)]
		public virtual extern void MoveDocumentTo([MarshalAs(UnmanagedType.Interface), In] CscXFolder pFromXFolder, [In] int FromIndex, [MarshalAs(UnmanagedType.Interface), In] CscXFolder pToXFolder, [In] int ToIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(12)]
		public virtual extern void CopyDocument([MarshalAs(UnmanagedType.Interface), In] CscXFolder pXFolder, [In] int FromDocIndex, [In] int ToDocIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(13)]
		public virtual extern void CopyDocumentTo([MarshalAs(UnmanagedType.Interface), In] CscXFolder pFromXFolder, [In] int FromDocIndex, [MarshalAs(UnmanagedType.Interface), In] CscXFolder pToXFolder, [In] int ToDocIndex);

		/// <summary>
		/// Folders are likewise addressed by index within their parent folder rather than by their
		/// own CscXFolder object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(14)]
		public virtual extern void DeleteFolder([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentXFolder, [In] int FolderIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(15)]
		public virtual extern void MoveFolder([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentXFolder, [In] int FromIndex, [In] int ToIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(16)]
		public virtual extern void MoveFolderTo([MarshalAs(UnmanagedType.Interface), In] CscXFolder pFromParentXFolder, [In] int FromIndex, [MarshalAs(UnmanagedType.Interface), In] CscXFolder pToParentXFolder, [In] int ToIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(17)]
		public virtual extern void MergeFolders([MarshalAs(UnmanagedType.Interface), In] CscXFolder pFirstXFolder, [MarshalAs(UnmanagedType.Interface), In] CscXFolder pSecondXFolder);

		/// <summary>
		/// Both split methods take the parent folder. This one indexes a child folder, while
		/// SplitFolderBeforeDocument below indexes a document.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(18)]
		public virtual extern void SplitFolderBeforeFolder([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentXFolder, [In] int FolderIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(19)]
		public virtual extern void SplitFolderBeforeDocument([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentXFolder, [In] int DocIndex);

		/// <summary>
		/// FHidden keeps this member out of type-library browsers, but it stays callable. It hands
		/// a CscProject to the COM object as an interface pointer.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(20)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public virtual extern void SetProject([MarshalAs(UnmanagedType.Interface), In] CscProject pProject);

		/// <summary>
		/// Unlike the void methods, the Create methods return an int produced by the COM object.
		/// What that number identifies is defined on the COM side.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(21)]
		public virtual extern int CreateFolder([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentFolder);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(22)]
		public virtual extern int CreateFolderFromDocument([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentFolder, [In] int DocIndex);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(23)]
		public virtual extern int CreateDocumentFromPage([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [In] int PageIndex);

		/// <summary>
		/// pToDocIndex is a plain by-value int despite its p prefix, so nothing is written back to
		/// it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(24)]
		public virtual extern int CreateDocumentFromPageTo([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [In] int PageIndex, [MarshalAs(UnmanagedType.Interface), In] CscXFolder pToXFolder, [In] int pToDocIndex);

		/// <summary>
		/// Unlike the ...To methods above, this takes only one parent folder, with DocIndex and
		/// ToIndex both inside it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(25)]
		public virtual extern int CreateFolderFromDocumentTo([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentFolder, [In] int DocIndex, [In] int ToIndex);

		/// <summary>
		/// ppSourceFilenames is a string array marshaled by default as a SAFEARRAY of BSTRs.
		/// Passing it by ref with [In] asks the marshaler to copy only toward the COM object. All
		/// names in one call share the single FileType.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(26)]
		public virtual extern void AddDocument([MarshalAs(UnmanagedType.Interface), In] CscXFolder pParentXFolder, [In] ref string[] ppSourceFilenames, [In] CscXDocSourceFileType FileType, [In] int ToDocumentIndex);

		/// <summary>
		/// Takes a single SourceFileName BSTR, in contrast to AddDocument's array.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(27)]
		public virtual extern void AddPage([MarshalAs(UnmanagedType.Interface), In] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr), In] string SourceFileName, [In] CscXDocSourceFileType FileType, [In] int ToPageIndex);
	}
}
