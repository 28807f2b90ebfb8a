/*
 * Declares the COM dual interface through which managed code restructures a batch. It can change a
 * document's class; delete, move, copy, rotate, merge and split pages, documents and folders; and
 * add new documents and pages from source files. Pages are addressed as a CscXDocInfo plus a page
 * index, and documents or subfolders as a parent CscXFolder plus a child index. Many operations
 * come in pairs: one acts inside a single container, and a "To" variant takes separate source and
 * target containers. Each call is forwarded to the COM object, with strings as BSTR and objects as
 * interface pointers.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// Because the interface is ComImport, the CLR builds its vtable from this declaration order.
	/// Reordering members or changing DispIds would send early-bound or late-bound calls to the
	/// wrong entries.
	/// </summary>
	[ComImport]
	[Guid("D2BEF1D5-E63B-4DE6-941A-8551BA2D0C3F")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible)]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface ICscScriptBatch
	{
		/// <summary>
		/// bValidate crosses as a VARIANT_BOOL. When a caller omits Confidence, the C# compiler
		/// inserts 0.0 at the call site, so the COM side always receives an explicit value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1)]
		void ChangeClass([In] [MarshalAs(UnmanagedType.BStr)] string ClassName, [In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] bool bValidate, [In] double Confidence = 0.0);

		/// <summary>
		/// PageIndex is a position inside pXDocInfo, and this wrapper performs no range check of
		/// its own.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(2)]
		void DeletePage([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);

		/// <summary>
		/// Reorders pages inside one document, whereas MovePageTo takes separate source and target
		/// documents.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(3)]
		void MovePage([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(4)]
		void MovePageTo([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);

		/// <summary>
		/// CopyPage keeps the copy in the same document; CopyPageTo places it in a different target
		/// document.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(5)]
		void CopyPage([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(6)]
		void CopyPageTo([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(7)]
		void MergeDocuments([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(8)]
		void SplitDocumentAfterPage([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);

		/// <summary>
		/// DocIndex selects a child document of pXFolder by position.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(9)]
		void DeleteDocument([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int DocIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(10)]
		void MoveDocument([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FromIndex, [In] int ToIndex);

		/// <summary>
		/// Source and target folders are passed separately, each with its own index, so a document
		/// can change parent.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(11)]
		void MoveDocumentTo([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pFromXFolder, [In] int FromIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(12)]
		void CopyDocument([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FromDocIndex, [In] int ToDocIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(13)]
		void CopyDocumentTo([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pFromXFolder, [In] int FromDocIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToDocIndex);

		/// <summary>
		/// FolderIndex selects a child folder of pParentXFolder, not a folder index anywhere in the
		/// batch.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(14)]
		void DeleteFolder([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FolderIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(15)]
		void MoveFolder([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FromIndex, [In] int ToIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(16)]
		void MoveFolderTo([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pFromParentXFolder, [In] int FromIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pToParentXFolder, [In] int ToIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(17)]
		void MergeFolders([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstXFolder, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondXFolder);

		/// <summary>
		/// Both split variants take the parent folder. They differ only in whether the index counts
		/// child folders or child documents.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(18)]
		void SplitFolderBeforeFolder([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FolderIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(19)]
		void SplitFolderBeforeDocument([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int DocIndex);

		/// <summary>
		/// FHidden only hides SetProject from type library browsers. It stays callable through both
		/// the vtable and IDispatch.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(20)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void SetProject([In] [MarshalAs(UnmanagedType.Interface)] CscProject pProject);

		/// <summary>
		/// The int result is the COM method's retval. A failing HRESULT becomes an exception
		/// instead, because none of these methods use PreserveSig.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(21)]
		int CreateFolder([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(22)]
		int CreateFolderFromDocument([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] int DocIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(23)]
		int CreateDocumentFromPage([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);

		/// <summary>
		/// Unlike CreateDocumentFromPage, this variant also names the target folder and the
		/// document position inside it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(24)]
		int CreateDocumentFromPageTo([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int pToDocIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(25)]
		int CreateFolderFromDocumentTo([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] int DocIndex, [In] int ToIndex);

		/// <summary>
		/// The file names cross by reference as a SAFEARRAY of BSTR. FileType declares their format
		/// for the COM side.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(26)]
		void AddDocument([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppSourceFilenames, [In] CscXDocSourceFileType FileType, [In] int ToDocumentIndex);

		/// <summary>
		/// Takes a single source file name as a BSTR, unlike AddDocument, which takes an array.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(27)]
		void AddPage([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] [MarshalAs(UnmanagedType.BStr)] string SourceFileName, [In] CscXDocSourceFileType FileType, [In] int ToPageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(28)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		int AddFolder([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pNewFolder);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(29)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void AddDocument2([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewDocInfo);

		/// <summary>
		/// The argument order differs from the other page methods here: RotationType comes before
		/// PageIndex. Swapping them when editing call sites may still compile if the enum converts,
		/// so keep the order in mind.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(30)]
		void RotatePage([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] CscXDocRotationTypeEnum RotationType, [In] int PageIndex);

		/// <summary>
		/// MovePageTo2 has the same signature as MovePageTo but a different DispId and the hidden
		/// flag. Callers binding by name must pick one deliberately.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(31)]
		void MovePageTo2([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);

		/// <summary>
		/// Both flags cross as VARIANT_BOOL, and NewClassname as a BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(32)]
		void ChangeClassDocReview([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] [MarshalAs(UnmanagedType.BStr)] string NewClassname, [In] bool IsSuggestedClass, [In] bool IsConfidentClass);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(33)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void ConfirmClass([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] [MarshalAs(UnmanagedType.BStr)] string ClassName);

		/// <summary>
		/// Same parameters and marshalling as AddDocument under a separate, hidden DispId.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(34)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void AddDocumentMulti([In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppSourceFilenames, [In] CscXDocSourceFileType FileType, [In] int ToDocumentIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(35)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void AddPageMulti([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] [MarshalAs(UnmanagedType.BStr)] string SourceFileName, [In] CscXDocSourceFileType FileType, [In] int ToPageIndex);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(36)]
		int CopyPageToNewDocumentTo([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSourceXDocInfo, [In] int copiedPageIndex, [In] [MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToDocIndexInFolder);

		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(37)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		void ChangeClassValidation([In] [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] [MarshalAs(UnmanagedType.BStr)] string NewClassname);
	}
}
