/*
 * Declares an IDispatch-based COM interface whose members pass CscXDocInfo and CscXFolder objects,
 * indexes, counts and names between unmanaged code and the implementer. Every call is bound by its
 * DispId, not by its position in the declaration. Most members come as Before/After pairs. A
 * Before member usually takes a bool by reference, and sometimes a class-name string, so the
 * implementer can write values that the caller reads after the call returns. The members marked
 * hidden pass string identifiers and SAFEARRAYs of BSTR instead of interface pointers.
 */
namespace Galtarix.Cascade.Project;

using System;
using System.Runtime.InteropServices;

/// <summary>
/// Represents the _ICscScriptBatchEvents
/// </summary>
[Guid("7796FAE2-529F-42EF-9B50-D7461E02ADDA")]
[TypeLibType(TypeLibTypeFlags.FDispatchable)]
[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
[ComImport]
public interface _ICscScriptBatchEvents
{
    /// <summary>
    /// Because the interface is InterfaceIsIDispatch, the DispId value binds each member and must
    /// match the id the COM side uses, so renumbering or reusing an id sends calls to the wrong
    /// method. The ref string crosses as a BSTR in both directions, so a class name assigned by the
    /// implementer returns to the caller along with the ref bool.
    /// </summary>
    [DispId(1)]
    void BeforeSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int PageIndex, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
    /// <summary>
    /// Takes two CscXDocInfo interfaces by value and returns nothing, so the implementer cannot
    /// hand anything back from this call.
    /// </summary>
    [DispId(2)]
    void AfterSplitDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo);
    /// <summary>
    /// Has the same shape as id 1 but for CscXFolder: an int index and the ref bool, with no
    /// class-name string.
    /// </summary>
    [DispId(3)]
    void BeforeSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int DocumentIndex, ref bool bCancel);
    [DispId(4)]
    void AfterSplitFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondXFolder);
    /// <summary>
    /// Only the bool is writable here; the two CscXDocInfo pointers are passed by value, so
    /// assigning to them inside the implementation does not reach the caller.
    /// </summary>
    [DispId(5)]
    void BeforeMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pFirstXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSecondXDocInfo, ref bool bCancel);
    /// <summary>
    /// Carries the single merged CscXDocInfo plus an int index.
    /// </summary>
    [DispId(6)]
    void AfterMergeDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pMergedXDocInfo, int MergedPageIndex);
    [DispId(7)]
    void BeforeMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pFirstXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSecondXFolder, ref bool bCancel);
    [DispId(8)]
    void AfterMergeFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pMergedXFolder, int MergedDocumentIndex);
    [DispId(9)]
    void BeforeDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int PageIndex, ref bool bCancel);
    [DispId(10)]
    void AfterDeletePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int DeletedPageIndex);
    [DispId(11)]
    void BeforeDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
    [DispId(12)]
    void AfterDeleteDocument([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, int DeletedDocumentIndex);
    [DispId(13)]
    void BeforeDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, ref bool bCancel);
    [DispId(14)]
    void AfterDeleteFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pParentXFolder, int DeletedFolderIndex);
    /// <summary>
    /// Move members carry both the target and the source parent folder, each with its index, so one
    /// call gives both positions; id 16 has the same parameters without the ref bool.
    /// </summary>
    [DispId(15)]
    void BeforeMoveFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentXFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentXFolder, int SrcFolderIndex, ref bool bCancel);
    [DispId(16)]
    void AfterMoveFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetParentXFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcParentXFolder, int SrcFolderIndex);
    [DispId(17)]
    void BeforeMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);
    [DispId(18)]
    void AfterMoveDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex);
    [DispId(19)]
    void BeforeMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
    [DispId(20)]
    void AfterMovePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
    /// <summary>
    /// Passes the total page count as an int next to the new CscXDocInfo; as with id 1, both the
    /// class name and the bool can be written back.
    /// </summary>
    [DispId(21)]
    void BeforeCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, int TotalPageCount, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
    [DispId(22)]
    void AfterCreateDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo);
    [DispId(23)]
    void BeforeCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewXFolder, int TotalDocumentCount, ref bool bCancel);
    [DispId(24)]
    void AfterCreateFolder([MarshalAs(UnmanagedType.Interface)] CscXFolder pNewXFolder);
    /// <summary>
    /// Receives only the document and the ref bool; a page index appears only in the matching call
    /// at id 26.
    /// </summary>
    [DispId(25)]
    void BeforeAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
    [DispId(26)]
    void AfterAddPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int PageIndex);
    /// <summary>
    /// Unlike the other Before members, no CscXDocInfo is passed; only the class name by reference,
    /// a page count and the ref bool are available.
    /// </summary>
    [DispId(27)]
    void BeforeAddDocument([MarshalAs(UnmanagedType.BStr)] ref string sClassname, int TotalPageCount, ref bool bCancel);
    [DispId(28)]
    void AfterAddDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);
    [DispId(29)]
    void BeforeCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
    [DispId(30)]
    void AfterCopyDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo);
    /// <summary>
    /// Combines a new CscXDocInfo and its page index with a source CscXDocInfo and its index, so
    /// one call carries both ends of the page transfer.
    /// </summary>
    [DispId(31)]
    void BeforeCreateDocumentMovingPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo, int NewPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
    [DispId(32)]
    void BeforeCreateFolderMovingDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)] CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)] CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);
    /// <summary>
    /// Open and Close both take the root CscXFolder; Close adds a CscBatchCloseMode value and has
    /// no by-reference parameter.
    /// </summary>
    [DispId(33)]
    void Open([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder);
    [DispId(34)]
    void Close([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder, CscBatchCloseMode CloseMode);
    /// <summary>
    /// The new name is passed by reference here, while id 36 takes the old name by value, so only
    /// this call can change the name the caller uses.
    /// </summary>
    [DispId(35)]
    void BeforeChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string NewClassname, ref bool bCancel);
    [DispId(36)]
    void AfterChangeClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string OldClassname);
    /// <summary>
    /// SuggestedClassname is by value, so, unlike id 35, the implementer can read it but not
    /// replace it; only the bool flows back.
    /// </summary>
    [DispId(37)]
    void BeforeConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.BStr)] string SuggestedClassname, ref bool bCancel);
    [DispId(38)]
    void AfterConfirmClass([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo);
    /// <summary>
    /// Ids 39 to 42 take just one object and the ref bool, so the only answer the implementer can
    /// give is that bool.
    /// </summary>
    [DispId(39)]
    void BeforeOverrideDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
    [DispId(40)]
    void BeforeRestoreDocumentProblem([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, ref bool bCancel);
    [DispId(41)]
    void BeforeOverrideFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);
    [DispId(42)]
    void BeforeRestoreFolderProblem([MarshalAs(UnmanagedType.Interface)] CscXFolder pFolder, ref bool bCancel);
    /// <summary>
    /// The rotation arrives as a CscXDocRotationTypeEnum value, which COM marshals as its
    /// underlying integer.
    /// </summary>
    [DispId(45)]
    void BeforeRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation, ref bool bCancel);
    [DispId(46)]
    void AfterRotatePage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation);
    [DispId(47)]
    void BeforeCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
    [DispId(48)]
    void AfterCopyPage([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
    /// <summary>
    /// FHidden keeps this member out of type-library browsing, but it can still be called through
    /// IDispatch by its id. The ref string[] is marshalled as a SAFEARRAY of BSTR in both
    /// directions, so the implementer can return a changed or replaced array.
    /// </summary>
    [DispId(49), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnAddDocument([MarshalAs(UnmanagedType.BStr)] string sDocID, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppNewPages);
    [DispId(50), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnAddPage([MarshalAs(UnmanagedType.BStr)] string sPageID, [MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(51), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnCopyPage([MarshalAs(UnmanagedType.BStr)] string sIDOrig, [MarshalAs(UnmanagedType.BStr)] string sIDNew, [MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(52), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnCopyDocument([MarshalAs(UnmanagedType.BStr)] string sIDOrig, [MarshalAs(UnmanagedType.BStr)] string sIDNew, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppNewPages);
    [DispId(53), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnSplitDocument([MarshalAs(UnmanagedType.BStr)] string sIDOrig, [MarshalAs(UnmanagedType.BStr)] string sIDNew, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppMovedPages);
    [DispId(54), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnMovePage([MarshalAs(UnmanagedType.BStr)] string sPageID, [MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(55), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnMoveDocument([MarshalAs(UnmanagedType.BStr)] string sDocID, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppPages);
    [DispId(56), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnDeletePage([MarshalAs(UnmanagedType.BStr)] string sPageID, [MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(57), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnDeleteDocument([MarshalAs(UnmanagedType.BStr)] string sDocID, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppDeletedPages);
    /// <summary>
    /// Besides string identifiers, this passes an int next to the removed id, the only hidden
    /// member here that takes a numeric argument.
    /// </summary>
    [DispId(58), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnMergeDocument([MarshalAs(UnmanagedType.BStr)] string sIDRemoved, int lExternalIdRemoved, [MarshalAs(UnmanagedType.BStr)] string sIDRemaining, [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] ppMovedPages);
    [DispId(59), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnRotatePage([MarshalAs(UnmanagedType.BStr)] string sPageID, [MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(60), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnAcceptSuggestedClass([MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(61), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnChangeConfidentClass([MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(62), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnChangeSuggestedClass([MarshalAs(UnmanagedType.BStr)] string sDocID);
    [DispId(63), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnClassChanged([MarshalAs(UnmanagedType.BStr)] string sDocID, [MarshalAs(UnmanagedType.BStr)] string sClassname);
    /// <summary>
    /// Two values come back by reference, the bool and a BSTR message, and the implementer can set
    /// both in the same call.
    /// </summary>
    [DispId(64)]
    void InteractiveClosing([MarshalAs(UnmanagedType.Interface)] CscXFolder pXRootFolder, CscBatchCloseMode CloseMode, ref bool bCancel, [MarshalAs(UnmanagedType.BStr)] ref string sMessage);
    /// <summary>
    /// The only parameter is a by-reference SAFEARRAY of BSTR with no ref bool, so the implementer
    /// can respond only by changing or replacing that array.
    /// </summary>
    [DispId(65)]
    void BeforeSortDocuments([MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_BSTR)] ref string[] pDocumentSortList);
    /// <summary>
    /// Ids 66 to 68 follow the pattern of the other groups: first a ref class name and ref bool,
    /// then the source and new CscXDocInfo, then identifiers as strings.
    /// </summary>
    [DispId(66)]
    void BeforeCopyPageToNewDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);
    [DispId(67)]
    void AfterCopyPageToNewDocument([MarshalAs(UnmanagedType.Interface)] CscXDocInfo pSrcXDocInfo, int SrcPageIndex, [MarshalAs(UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo);
    /// <summary>
    /// Hidden like ids 49 to 63; all three BSTR identifiers are passed by value, so nothing flows
    /// back to the caller.
    /// </summary>
    [DispId(68), TypeLibFunc(TypeLibFuncFlags.FHidden)]
    void OnCopyPageToNewDocument([MarshalAs(UnmanagedType.BStr)] string sIDOrig, [MarshalAs(UnmanagedType.BStr)] string sIDNew, [MarshalAs(UnmanagedType.BStr)] string sDocIDNew);
}
