/*
 * Declares the managed view of a COM batch-editing object whose members restructure folders,
 * documents and pages and change document classes. No method has a managed body: each is extern
 * with InternalCall, so every call goes through the runtime's COM interop to the native object.
 * Strings are marshaled as BSTR, CscXDocInfo and CscXFolder are passed as interface pointers, and
 * filename lists are passed as SAFEARRAYs. The class implements ICscScriptBatch and
 * CscScriptBatch, and ComSourceInterfaces connects _ICscScriptBatchEvents so managed handlers can
 * subscribe to the object's events. Each DispId must stay equal to the one the component
 * publishes, because late-bound callers dispatch by that number.
 */
namespace Galtarix.Cascade.Project
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport]
    [Guid("460ED07B-96AC-445D-8C2F-6DFBD1C2F895")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("Galtarix.Cascade.Project._ICscScriptBatchEvents\0\0")]
    public partial class CscScriptBatchClass : ICscScriptBatch, CscScriptBatch, _ICscScriptBatchEvents_Event
    {
        /// <summary>
        /// Confidence is optional and defaults to 0.0, so a caller that omits it sends 0.0 to the
        /// component; bValidate crosses as a COM VARIANT_BOOL, not as a managed bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern void ChangeClass([In][MarshalAs(UnmanagedType.BStr)] string ClassName, [In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] bool bValidate, [In] double Confidence = 0.0);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern void DeletePage([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);
        /// <summary>
        /// Moves a page within one document, whereas MovePageTo takes separate source and target
        /// documents; both identify pages by index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern void MovePage([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern void MovePageTo([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);
        /// <summary>
        /// CopyPage and CopyPageTo mirror the MovePage pair, copying within one document or into
        /// another.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern void CopyPage([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void CopyPageTo([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);
        /// <summary>
        /// Takes two document objects and returns nothing, so any result is visible only through
        /// those objects or the component's events.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(7)]
        public virtual extern void MergeDocuments([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern void SplitDocumentAfterPage([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);
        /// <summary>
        /// The document operations from here to CopyDocumentTo address a document by its folder
        /// plus an index, not by a CscXDocInfo.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(9)]
        public virtual extern void DeleteDocument([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int DocIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern void MoveDocument([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FromIndex, [In] int ToIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        public virtual extern void MoveDocumentTo([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pFromXFolder, [In] int FromIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern void CopyDocument([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FromDocIndex, [In] int ToDocIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        public virtual extern void CopyDocumentTo([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pFromXFolder, [In] int FromDocIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToDocIndex);
        /// <summary>
        /// Folder operations take the parent folder and the child folder's index within it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern void DeleteFolder([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FolderIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern void MoveFolder([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FromIndex, [In] int ToIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(16)]
        public virtual extern void MoveFolderTo([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pFromParentXFolder, [In] int FromIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXFolder pToParentXFolder, [In] int ToIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(17)]
        public virtual extern void MergeFolders([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstXFolder, [In][MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondXFolder);
        /// <summary>
        /// The two split variants differ in what the index counts: this one takes a child folder
        /// index, the next a document index, both within pParentXFolder.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        public virtual extern void SplitFolderBeforeFolder([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FolderIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(19)]
        public virtual extern void SplitFolderBeforeDocument([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int DocIndex);
        /// <summary>
        /// FHidden only hides the member from type library browsers; it is still callable here and
        /// by late-bound callers through DispId 20.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(20)]
        public virtual extern void SetProject([In][MarshalAs(UnmanagedType.Interface)] CscProject pProject);
        /// <summary>
        /// The Create methods return an int from the component rather than an object; its meaning
        /// is defined there.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        public virtual extern int CreateFolder([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(22)]
        public virtual extern int CreateFolderFromDocument([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] int DocIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(23)]
        public virtual extern int CreateDocumentFromPage([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);
        /// <summary>
        /// Same as CreateDocumentFromPage but with an explicit target folder and position; the int
        /// named pToDocIndex is passed by value, not as a pointer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        public virtual extern int CreateDocumentFromPageTo([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int pToDocIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(25)]
        public virtual extern int CreateFolderFromDocumentTo([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] int DocIndex, [In] int ToIndex);
        /// <summary>
        /// ppSourceFilenames is passed by ref and marshaled as a SAFEARRAY of BSTR, so a managed
        /// string array becomes one COM array; FileType crosses as the enum's integer value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(26)]
        public virtual extern void AddDocument([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In][MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppSourceFilenames, [In] CscXDocSourceFileType FileType, [In] int ToDocumentIndex);
        /// <summary>
        /// AddPage takes a single filename as a BSTR rather than an array.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(27)]
        public virtual extern void AddPage([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In][MarshalAs(UnmanagedType.BStr)] string SourceFileName, [In] CscXDocSourceFileType FileType, [In] int ToPageIndex);
        /// <summary>
        /// AddFolder and AddDocument2 insert existing folder or document objects instead of source
        /// files, and both are hidden in the same way as SetProject.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(28)]
        public virtual extern int AddFolder([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In][MarshalAs(UnmanagedType.Interface)] CscXFolder pNewFolder);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(29)]
        public virtual extern void AddDocument2([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewDocInfo);
        /// <summary>
        /// RotationType crosses as the integer value of CscXDocRotationTypeEnum; the page index
        /// comes after it, unlike most methods here, where the index directly follows the object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(30)]
        public virtual extern void RotatePage([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] CscXDocRotationTypeEnum RotationType, [In] int PageIndex);
        /// <summary>
        /// Same parameter list as MovePageTo but a distinct DispId, so the two reach different
        /// entries of the component and are not interchangeable by signature alone.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(31)]
        public virtual extern void MovePageTo2([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);
        /// <summary>
        /// Both flags are marshaled as COM booleans; this method and ConfirmClass take the document
        /// before the class name, the opposite order from ChangeClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(32)]
        public virtual extern void ChangeClassDocReview([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In][MarshalAs(UnmanagedType.BStr)] string NewClassname, [In] bool IsSuggestedClass, [In] bool IsConfidentClass);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(33)]
        public virtual extern void ConfirmClass([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In][MarshalAs(UnmanagedType.BStr)] string ClassName);
        /// <summary>
        /// AddDocumentMulti and AddPageMulti repeat the AddDocument and AddPage signatures under
        /// DispIds 34 and 35; each call reaches whichever entry the chosen method names.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(34)]
        public virtual extern void AddDocumentMulti([In][MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In][MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppSourceFilenames, [In] CscXDocSourceFileType FileType, [In] int ToDocumentIndex);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(35)]
        public virtual extern void AddPageMulti([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In][MarshalAs(UnmanagedType.BStr)] string SourceFileName, [In] CscXDocSourceFileType FileType, [In] int ToPageIndex);
        /// <summary>
        /// Combines a source page with a target folder and position in one call, and returns an int
        /// from the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(36)]
        public virtual extern int CopyPageToNewDocumentTo([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSourceXDocInfo, [In] int copiedPageIndex, [In][MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToDocIndexInFolder);
        /// <summary>
        /// Hidden; takes only the document and the new class name, without the confidence or
        /// validation arguments of ChangeClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(37)]
        public virtual extern void ChangeClassValidation([In][MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In][MarshalAs(UnmanagedType.BStr)] string NewClassname);
    }
}
