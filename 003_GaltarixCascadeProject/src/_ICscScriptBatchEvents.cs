namespace Galtarix.Cascade.Project {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///Event interface for the script event handler sink.
    ///</summary>
    [ComImport]
    [Guid("7796FAE2-529F-42EF-9B50-D7461E02ADDA")]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscScriptBatchEvents {
        
        /// <summary>
        ///Called before documents located on a project path element are split apart.
        ///</summary>
        [DispId(1)]
        void BeforeSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int PageIndex, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
        
        /// <summary>
        ///Called after documents located on a project path element are split apart.
        ///</summary>
        [DispId(2)]
        void AfterSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo);
        
        /// <summary>
        ///Called before a folder within a project path element is split.
        ///</summary>
        [DispId(3)]
        void BeforeSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int DocumentIndex, ref bool bCancel);
        
        /// <summary>
        ///Called after a folder within a project path element is split.
        ///</summary>
        [DispId(4)]
        void AfterSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondXFolder);
        
        /// <summary>
        ///Called before documents located on a project path element are merged together.
        ///</summary>
        [DispId(5)]
        void BeforeMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo, ref bool bCancel);
        
        /// <summary>
        ///Called after documents located on a project path element are merged together.
        ///</summary>
        [DispId(6)]
        void AfterMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pMergedXDocInfo, int MergedPageIndex);
        
        /// <summary>
        ///Called before folders located on a project path element are merged together.
        ///</summary>
        [DispId(7)]
        void BeforeMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondXFolder, ref bool bCancel);
        
        /// <summary>
        ///Called after folders located on a project path element are merged together.
        ///</summary>
        [DispId(8)]
        void AfterMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pMergedXFolder, int MergedDocumentIndex);
        
        /// <summary>
        ///Called before a page is deleted from a project path element.
        ///</summary>
        [DispId(9)]
        void BeforeDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int PageIndex, ref bool bCancel);
        
        /// <summary>
        ///Called after a page is deleted from a project path element.
        ///</summary>
        [DispId(10)]
        void AfterDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int DeletedPageIndex);
        
        /// <summary>
        ///Called before a document is deleted from a project path element.
        ///</summary>
        [DispId(11)]
        void BeforeDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
        
        /// <summary>
        ///Called after a document is deleted from a project path element.
        ///</summary>
        [DispId(12)]
        void AfterDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, int DeletedDocumentIndex);
        
        /// <summary>
        ///Called before a folder is deleted from a project path element.
        ///</summary>
        [DispId(13)]
        void BeforeDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, ref bool bCancel);
        
        /// <summary>
        ///Called after a folder is deleted from a project path element.
        ///</summary>
        [DispId(14)]
        void AfterDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, int DeletedFolderIndex);
        
        /// <summary>
        ///Called before a folder is moved within a project path element.
        ///</summary>
        [DispId(15)]
        void BeforeMoveFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentXFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentXFolder, int SrcFolderIndex, ref bool bCancel);
        
        /// <summary>
        ///Called after a folder is moved within a project path element.
        ///</summary>
        [DispId(16)]
        void AfterMoveFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentXFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentXFolder, int SrcFolderIndex);
        
        /// <summary>
        ///Called before a document is moved within a project path element.
        ///</summary>
        [DispId(17)]
        void BeforeMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);
        
        /// <summary>
        ///Called after a document is moved within a project path element.
        ///</summary>
        [DispId(18)]
        void AfterMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex);
        
        /// <summary>
        ///Called before a page is moved within a project path element.
        ///</summary>
        [DispId(19)]
        void BeforeMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
        
        /// <summary>
        ///Called after a page is moved within a project path element.
        ///</summary>
        [DispId(20)]
        void AfterMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
        
        /// <summary>
        ///Called before a new document is created in a project path element.
        ///</summary>
        [DispId(21)]
        void BeforeCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, int TotalPageCount, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
        
        /// <summary>
        ///Called after a new document is created in a project path element.
        ///</summary>
        [DispId(22)]
        void AfterCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo);
        
        /// <summary>
        ///Called before a new folder is created in a project path element.
        ///</summary>
        [DispId(23)]
        void BeforeCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewXFolder, int TotalDocumentCount, ref bool bCancel);
        
        /// <summary>
        ///Called after a new folder is created in a project path element.
        ///</summary>
        [DispId(24)]
        void AfterCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewXFolder);
        
        /// <summary>
        ///Called before a new page is added to a project path element.
        ///</summary>
        [DispId(25)]
        void BeforeAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
        
        /// <summary>
        ///Called after a new page is added to a project path element.
        ///</summary>
        [DispId(26)]
        void AfterAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int PageIndex);
        
        /// <summary>
        ///Called before a new document is added to a project.
        ///</summary>
        [DispId(27)]
        void BeforeAddDocument([MarshalAs(UnmanagedType.BStr)] ref string sClassname, int TotalPageCount, ref bool bCancel);
        
        /// <summary>
        ///Called after a new document is added to a project.
        ///</summary>
        [DispId(28)]
        void AfterAddDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);
        
        /// <summary>
        ///Called before the script copies a document on a project path element.
        ///</summary>
        [DispId(29)]
        void BeforeCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
        
        /// <summary>
        ///Called after the script copies a document on a project path element.
        ///</summary>
        [DispId(30)]
        void AfterCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo);
        
        /// <summary>
        ///Called before the script moves a page to a new document.
        ///</summary>
        [DispId(31)]
        void BeforeCreateDocumentMovingPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, int NewPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
        
        /// <summary>
        ///Called before the script moves a document to a new folder.
        ///</summary>
        [DispId(32)]
        void BeforeCreateFolderMovingDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);
        
        /// <summary>
        ///Called when the batch is opened, with its root folder.
        ///</summary>
        [DispId(33)]
        void Open([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);
        
        /// <summary>
        ///Called when the batch is closed, with its root folder and the close mode.
        ///</summary>
        [DispId(34)]
        void Close([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder, CscBatchCloseMode CloseMode);
        
        /// <summary>
        ///Called before the class type of a document located on a project path element is changed.
        ///</summary>
        [DispId(35)]
        void BeforeChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string NewClassname, ref bool bCancel);
        
        /// <summary>
        ///Called after the class type of a document located on a project path element is changed.
        ///</summary>
        [DispId(36)]
        void AfterChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string OldClassname);
        
        /// <summary>
        ///Called before the script confirms the class type assigned to a document.
        ///</summary>
        [DispId(37)]
        void BeforeConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string SuggestedClassname, ref bool bCancel);
        
        /// <summary>
        ///Called after the script confirms the class type assigned to a document.
        ///</summary>
        [DispId(38)]
        void AfterConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);
        
        /// <summary>
        ///Called before the script marks a document as no longer in a problem state.
        ///</summary>
        [DispId(39)]
        void BeforeOverrideDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
        
        /// <summary>
        ///Called before the script marks a document back in a problem state.
        ///</summary>
        [DispId(40)]
        void BeforeRestoreDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
        
        /// <summary>
        ///Called before the script marks a folder as no longer in a problem state.
        ///</summary>
        [DispId(41)]
        void BeforeOverrideFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);
        
        /// <summary>
        ///Called before the script marks a folder back in a problem state.
        ///</summary>
        [DispId(42)]
        void BeforeRestoreFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);


        /// <summary>
        ///Called before a page is rotated within a project path element.
        ///</summary>
        [DispId(45)]
        void BeforeRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation, ref bool bCancel);
        
        /// <summary>
        ///Called after a page is rotated within a project path element.
        ///</summary>
        [DispId(46)]
        void AfterRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation);
        
        /// <summary>
        ///Called before a page is copied.
        ///</summary>
        [DispId(47)]
        void BeforeCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
        
        /// <summary>
        ///Called after a page is copied.
        ///</summary>
        [DispId(48)]
        void AfterCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
    }
}
