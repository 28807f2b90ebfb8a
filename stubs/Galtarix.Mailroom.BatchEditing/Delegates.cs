// Stand-in for the maker's batch-editing library (Galtarix.Mailroom.BatchEditing): the events of its actions, as
// document review handles them; a Before... handler may cancel the edit.
using Galtarix.Cascade.XDoc;

namespace Galtarix.Mailroom.BatchEditing
{
    public delegate void SaveRootXFolderEventHandler(CscXFolder rootXFolder);
    public delegate void SaveXDocumentEventHandler(CscXDocInfo xDocInfo);
    public delegate void DeleteXDocumentEventHandler(string xDocFilename, Operation operation, BatchOperationInfo info);
    public delegate void RenameXDocumentEventHandler(CscXDocInfo xDocInfo, ref string newFilename);
    public delegate void CreatingNewXDocumentEventHandler(ref string filename);

    public delegate void BeforeClassChangedEventHandler(CscXDocInfo xDocInfo, ref string newClassName, ref bool cancel);
    public delegate void AfterClassChangedEventHandler(CscXDocInfo xDocInfo, string oldClassName);
    public delegate void BeforeClassConfirmedEventHandler(CscXDocInfo xDocInfo, string suggestedClassName, ref bool cancel);
    public delegate void AfterClassConfirmedEventHandler(CscXDocInfo xDocInfo);
    public delegate void BeforeSplitDocumentEventHandler(CscXDocInfo srcXDocInfo, int pageIndex, ref string className, ref bool cancel);
    public delegate void AfterSplitDocumentEventHandler(CscXDocInfo firstXDocInfo, CscXDocInfo secondXDocInfo);
    public delegate void BeforeCopyDocumentEventHandler(CscXDocInfo srcXDocInfo, ref string className, ref bool cancel);
    public delegate void AfterCopyDocumentEventHandler(CscXDocInfo newXDocInfo, CscXDocInfo srcXDocInfo);
    public delegate void BeforeDeleteDocumentEventHandler(CscXDocInfo xDocInfo, ref bool cancel);
    public delegate void AfterDeleteDocumentEventHandler(CscXFolder parentXFolder, int deletedDocumentIndex);
    public delegate void BeforeMoveDocumentEventHandler(CscXDocInfo xDocInfo, CscXFolder targetXFolder, int targetDocIndex, CscXFolder srcXFolder, int srcDocIndex, ref bool cancel);
    public delegate void AfterMoveDocumentEventHandler(CscXDocInfo xDocInfo, CscXFolder targetXFolder, int targetDocIndex, CscXFolder srcXFolder, int srcDocIndex);
    public delegate void BeforeMergeDocumentsEventHandler(CscXDocInfo firstXDocInfo, CscXDocInfo secondXDocInfo, ref bool cancel);
    public delegate void AfterMergeDocumentsEventHandler(CscXDocInfo mergedXDocInfo, int mergedPageIndex);
    public delegate void BeforeCopyPageEventHandler(CscXDocInfo targetXDocInfo, int targetPageIndex, CscXDocInfo srcXDocInfo, int srcPageIndex, ref bool cancel);
    public delegate void AfterCopyPageEventHandler(CscXDocInfo targetXDocInfo, int targetPageIndex, CscXDocInfo srcXDocInfo, int srcPageIndex);
    public delegate void BeforeDeletePageEventHandler(CscXDocInfo xDocInfo, int pageIndex, ref bool cancel);
    public delegate void AfterDeletePageEventHandler(CscXDocInfo xDocInfo, int deletedPageIndex);
    public delegate void BeforeMovePageEventHandler(CscXDocInfo targetXDocInfo, int targetPageIndex, CscXDocInfo srcXDocInfo, int srcPageIndex, ref bool cancel);
    public delegate void AfterMovePageEventHandler(CscXDocInfo targetXDocInfo, int targetPageIndex, CscXDocInfo srcXDocInfo, int srcPageIndex);
    public delegate void BeforeCopyPageToNewDocumentEventHandler(CscXDocInfo srcXDocInfo, int srcPageIndex, CscXFolder targetXFolder, int toDocIndexInFolder, ref string className, ref bool cancel);
    public delegate void AfterCopyPageToNewDocumentEventHandler(CscXDocInfo srcXDocInfo, int srcPageIndex, CscXDocInfo newXDocInfo);
    public delegate void BeforeRotatePageEventHandler(CscXDocInfo xDocInfo, int pageIndex, CscRotationInfo rotation, ref bool cancel);
    public delegate void AfterRotatePageEventHandler(CscXDocInfo xDocInfo, int pageIndex, CscRotationInfo rotation);
}
