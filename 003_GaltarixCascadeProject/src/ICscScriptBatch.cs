/*
 * Declares a COM dual interface through which managed code asks a COM batch object to restructure
 * a batch: change a document's class; move, copy, delete, merge and split pages, documents and
 * folders; create folders and documents from existing ones; and add pages or documents from source
 * files. Because the interface is ComImport, every call is forwarded to the COM object. The order
 * of the method declarations fixes the vtable slots, and each DispId fixes the late-bound
 * identifier, so reordering or renumbering members breaks callers.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("D2BEF1D5-E63B-4DE6-941A-8551BA2D0C3F")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface ICscScriptBatch
    {
        /// <summary>
        /// The class name crosses as a BSTR and the target document as an interface pointer.
        /// bValidate is an ordinary bool flag passed along with the call.
        /// </summary>
        [DispId(1)]
        void ChangeClass([In, MarshalAs(UnmanagedType.BStr)] string ClassName, [In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] bool bValidate);
        [DispId(2)]
        void DeletePage([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);
        [DispId(3)]
        void MovePage([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);
        /// <summary>
        /// The To variants take separate source and destination objects, each with its own index.
        /// MovePage and CopyPage take one object with a from index and a to index.
        /// </summary>
        [DispId(4)]
        void MovePageTo([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);
        [DispId(5)]
        void CopyPage([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int FromPageIndex, [In] int ToPageIndex);
        [DispId(6)]
        void CopyPageTo([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFromXDocInfo, [In] int FromPageIndex, [In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pToXDocInfo, [In] int ToPageIndex);
        /// <summary>
        /// Both documents are passed as separate interface pointers, first and second, in that
        /// order.
        /// </summary>
        [DispId(7)]
        void MergeDocuments([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo);
        [DispId(8)]
        void SplitDocumentAfterPage([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);
        /// <summary>
        /// Document and folder operations take a folder object plus integer indexes, while page
        /// operations take a document object plus page indexes.
        /// </summary>
        [DispId(9)]
        void DeleteDocument([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int DocIndex);
        [DispId(10)]
        void MoveDocument([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FromIndex, [In] int ToIndex);
        [DispId(11)]
        void MoveDocumentTo([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pFromXFolder, [In] int FromIndex, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToIndex);
        [DispId(12)]
        void CopyDocument([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [In] int FromDocIndex, [In] int ToDocIndex);
        [DispId(13)]
        void CopyDocumentTo([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pFromXFolder, [In] int FromDocIndex, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int ToDocIndex);
        [DispId(14)]
        void DeleteFolder([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FolderIndex);
        [DispId(15)]
        void MoveFolder([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FromIndex, [In] int ToIndex);
        [DispId(16)]
        void MoveFolderTo([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pFromParentXFolder, [In] int FromIndex, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pToParentXFolder, [In] int ToIndex);
        [DispId(17)]
        void MergeFolders([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstXFolder, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondXFolder);
        [DispId(18)]
        void SplitFolderBeforeFolder([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int FolderIndex);
        [DispId(19)]
        void SplitFolderBeforeDocument([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] int DocIndex);
        /// <summary>
        /// SetProject is the only member here with a TypeLibFunc flag. It takes the project object
        /// as an interface pointer.
        /// </summary>
        [TypeLibFunc(64)]
        [DispId(20)]
        void SetProject([In, MarshalAs(UnmanagedType.Interface)] CscProject pProject);
        /// <summary>
        /// From here on the Create methods return an int from the COM call, unlike the void methods
        /// above.
        /// </summary>
        [DispId(21)]
        int CreateFolder([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder);
        [DispId(22)]
        int CreateFolderFromDocument([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] int DocIndex);
        [DispId(23)]
        int CreateDocumentFromPage([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex);
        /// <summary>
        /// pToDocIndex is named like a pointer but is passed as a plain int by value.
        /// </summary>
        [DispId(24)]
        int CreateDocumentFromPageTo([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In] int PageIndex, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pToXFolder, [In] int pToDocIndex);
        [DispId(25)]
        int CreateFolderFromDocumentTo([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentFolder, [In] int DocIndex, [In] int ToIndex);
        /// <summary>
        /// The source file names are passed by reference as a managed string array, together with a
        /// source file type value and a target document index. AddPage below takes a single BStr
        /// file name instead.
        /// </summary>
        [DispId(26)]
        void AddDocument([In, MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, [In] ref string[] ppSourceFilenames, [In] CscXDocSourceFileType FileType, [In] int ToDocumentIndex);
        [DispId(27)]
        void AddPage([In, MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [In, MarshalAs(UnmanagedType.BStr)] string SourceFileName, [In] CscXDocSourceFileType FileType, [In] int ToPageIndex);
    }
}
