/*
 * Carries the data of each batch edit from the review control to its host as plain settable
 * properties. The classes derived from CancelEventArgs go with an edit that has not happened yet,
 * so a handler sets Cancel to true to stop it. The classes derived from EventArgs report an edit
 * already made and offer no way to stop it. Most edits come as a Before/After pair whose
 * properties name the document infos and page indexes concerned.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Galtarix.Cascade.XDoc;

namespace Galtarix.DocumentReview
{
    // The arguments of the review control's events about the edits of the batch and its files, as the control
    // raises them from the batch-editing actions' events: a handler of a Before... event may cancel the edit.

    /// <summary>The batch's root folder (or a document) that is saved.</summary>
    public class SaveXFolderEventArgs : CancelEventArgs
    {
        /// <summary>
        /// Only the folder is given, with no index, so a handler works from the folder itself.
        /// </summary>
        public CscXFolder XFolder { get; set; }
    }

    public class SaveXDocumentEventArgs : CancelEventArgs
    {
        /// <summary>
        /// Setting Cancel stops this document from being saved.
        /// </summary>
        public CscXDocInfo XDocInfo { get; set; }
    }

    /// <summary>A document of the batch that an edit saves or removes.</summary>
    public class SaveEventArgs : CancelEventArgs
    {
        /// <summary>
        /// GlobalIndex numbers the document across the batch, the same number the review tree shows
        /// plus one, while XDocInfo is the document itself.
        /// </summary>
        public int GlobalIndex { get; set; }
        public CscXDocInfo XDocInfo { get; set; }
    }

    /// <summary>
    /// Adds no members: it takes GlobalIndex, XDocInfo and Cancel from SaveEventArgs, and being a
    /// separate type lets a handler tell a delete from a save.
    /// </summary>
    public class BeforeDeleteDocumentEventArgs : SaveEventArgs
    {
    }

    public class AfterDeleteEventArgs : EventArgs
    {
        public CscXFolder XFolder { get; set; }
        /// <summary>
        /// Reports a delete that can no longer be cancelled; it gives only the folder and the index
        /// of the removed document, not its document info.
        /// </summary>
        public int DeletedDocumentIndex { get; set; }
    }

    public class DeleteXDocumentEventArgs : EventArgs
    {
        /// <summary>
        /// Only a file path is given here, with no document info.
        /// </summary>
        public string XDCFilePath { get; set; }
    }

    public class RenameXDocumentEventArgs : EventArgs
    {
        /// <summary>
        /// These property names start in lower case, unlike most in these classes, so handlers must
        /// use them exactly as written.
        /// </summary>
        public CscXDocInfo xDocInfo { get; set; }
        public string newFilename { get; set; }
    }

    /// <summary>A new document file is made; a handler may give its name.</summary>
    public class CreatingNewXDocumentEventArgs : EventArgs
    {
        public string XDocFilename { get; set; }
    }

    public class RotatePageEventArgs : CancelEventArgs
    {
        public CscXDocInfo XDocInfo { get; set; }
        public int rotatedPageIndex { get; set; }
        /// <summary>
        /// The rotation comes as a CscRotationInfo, and rotatedPageIndex names the page within
        /// XDocInfo; setting Cancel stops the rotation.
        /// </summary>
        public CscRotationInfo rotation { get; set; }
    }

    public class BeforeSplitDocumentEventArgs : CancelEventArgs
    {
        public CscXDocInfo XDocInfo { get; set; }
        /// <summary>
        /// pageIndex is the page within XDocInfo at which the split is asked for;
        /// AfterSplitDocumentEventArgs then gives the two resulting documents.
        /// </summary>
        public int pageIndex { get; set; }
    }

    public class AfterSplitDocumentEventArgs : EventArgs
    {
        public CscXDocInfo firstXDocInfo { get; set; }
        public CscXDocInfo secondXDocInfo { get; set; }
    }

    public class BeforeMergeDocumentEventArgs : CancelEventArgs
    {
        public CscXDocInfo firstXDocInfo { get; set; }
        public CscXDocInfo secondXDocInfo { get; set; }
    }

    public class AfterMergedDocumentEventArgs : EventArgs
    {
        public CscXDocInfo MergedXDocInfo { get; set; }
        public int MergedPageIndex { get; set; }
    }

    public class BeforeMoveDocumentEventArgs : CancelEventArgs
    {
        public CscXDocInfo srcXDocInfo { get; set; }
        public CscXDocInfo destXDocInfo { get; set; }
    }

    public class AfterMoveDocumentEventArgs : EventArgs
    {
        public int movedDocumentIndex { get; set; }
        public CscXDocInfo movedXDocInfo { get; set; }
    }

    public class BeforeMovePageEventArgs : CancelEventArgs
    {
        public CscXDocInfo sourceXDocInfo { get; set; }
        public int sourcePageIndex { get; set; }
        public CscXDocInfo targetXDocInfo { get; set; }
        /// <summary>
        /// Each page index counts within its own document: sourcePageIndex within sourceXDocInfo
        /// and targetPageIndex within targetXDocInfo.
        /// </summary>
        public int targetPageIndex { get; set; }
    }

    public class AfterMovePageEventArgs : EventArgs
    {
        public CscXDocInfo sourceXDocInfo { get; set; }
        public int sourcePageIndex { get; set; }
        public CscXDocInfo targetXDocInfo { get; set; }
        public int targetPageIndex { get; set; }
    }

    public class BeforeCopyDocumentEventArgs : CancelEventArgs
    {
        public CscXDocInfo SrcXDocInfo { get; set; }
    }

    public class AfterCopyDocumentEventArgs : EventArgs
    {
        public CscXDocInfo TargetXDocInfo { get; set; }
        public CscXDocInfo SrcXDocInfo { get; set; }
    }

    public class BeforeCopyPageEventArgs : CancelEventArgs
    {
        public CscXDocInfo SrcXDocInfo { get; set; }
        public int SrcPageIndex { get; set; }
    }

    public class AfterCopyPageEventArgs : EventArgs
    {
        public CscXDocInfo TargetXDocInfo { get; set; }
        public int TargetPageIndex { get; set; }
    }

    public class BeforeCopyPageToNewDocumentEventArgs : CancelEventArgs
    {
        public CscXDocInfo SourceXDocInfo { get; set; }
        public int SourcePageIndex { get; set; }
        public CscXFolder TargetXfolder { get; set; }
        public int ToDocIndexInFolder { get; set; }
    }

    public class AfterCopyPageToNewDocumentEventArgs : EventArgs
    {
        public CscXDocInfo SourceXDocInfo { get; set; }
        public int SourcePageIndex { get; set; }
        public CscXDocInfo NewXDocInfo { get; set; }
    }

    public class BeforeClassChangedEventArgs : CancelEventArgs
    {
        public CscXDocInfo XDocInfo { get; set; }
        /// <summary>
        /// Setting Cancel keeps the document's current class; NewClassName is the class it would
        /// take.
        /// </summary>
        public string NewClassName { get; set; }
    }

    public class AfterClassChangedEventArgs : EventArgs
    {
        public CscXDocInfo XDocInfo { get; set; }
        /// <summary>
        /// Only the previous class name is carried; there is no separate property for the new one.
        /// </summary>
        public string OldClassName { get; set; }
    }

    public class BeforeClassConfirmedEventArgs : CancelEventArgs
    {
        public CscXDocInfo XDocInfo { get; set; }
        public string SuggestedClassName { get; set; }
    }

    public class AfterClassConfirmedEventArgs : EventArgs
    {
        public CscXDocInfo XDocInfo { get; set; }
    }

    /// <summary>A key that the operator pressed in the tree.</summary>
    public class KeyPressedEventArgs : EventArgs
    {
        /// <summary>
        /// Keys is the Windows Forms key type, unlike the WPF Key that the review tree itself
        /// handles.
        /// </summary>
        public Keys key { get; set; }
    }

    /// <summary>The problems of the batch were counted again; the selection may then move on to the next problem.</summary>
    public class ProblemsUpdatedEventArgs : EventArgs
    {
        /// <summary>
        /// AutoNavigate is read-only after construction, so no handler can change what the next one
        /// sees.
        /// </summary>
        public ProblemsUpdatedEventArgs(bool autoNavigate)
        {
            AutoNavigate = autoNavigate;
        }

        public bool AutoNavigate { get; private set; }
    }
}
