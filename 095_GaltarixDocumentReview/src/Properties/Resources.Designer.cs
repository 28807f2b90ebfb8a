#pragma warning disable 1591

namespace Galtarix.DocumentReview.Properties {
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class Resources {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Resources() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Galtarix.DocumentReview.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Batch Content.
        /// </summary>
        public static string BatchContentPanelTitle {
            get {
                return ResourceManager.GetString("BatchContentPanelTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Batch.
        /// </summary>
        public static string BatchName {
            get {
                return ResourceManager.GetString("BatchName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The document could not be deleted..
        /// </summary>
        public static string CannotDeleteDocument {
            get {
                return ResourceManager.GetString("CannotDeleteDocument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The last page of the last document could not be deleted..
        /// </summary>
        public static string CannotDeleteLastPageOfLastDocument {
            get {
                return ResourceManager.GetString("CannotDeleteLastPageOfLastDocument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Change to..
        /// </summary>
        public static string ChangeDocumentClassMenuItemLabel {
            get {
                return ResourceManager.GetString("ChangeDocumentClassMenuItemLabel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to document was reclassified. New document type is {0}..
        /// </summary>
        public static string ConfidenceReclassified {
            get {
                return ResourceManager.GetString("ConfidenceReclassified", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Are you sure that you want to rotate the selected pages?.
        /// </summary>
        public static string Confirm_Rotate {
            get {
                return ResourceManager.GetString("Confirm_Rotate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Confirm as..
        /// </summary>
        public static string ConfirmDocumentClassMenuItemLabel {
            get {
                return ResourceManager.GetString("ConfirmDocumentClassMenuItemLabel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The Document Review control is not licensed. Please contact Galtarix to renew your license..
        /// </summary>
        public static string ControlNotLicensed {
            get {
                return ResourceManager.GetString("ControlNotLicensed", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Copy...
        /// </summary>
        public static string CopyDocument {
            get {
                return ResourceManager.GetString("CopyDocument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Copy.
        /// </summary>
        public static string CopyPage {
            get {
                return ResourceManager.GetString("CopyPage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Copy To New Document.
        /// </summary>
        public static string CopyPageToNewDocument {
            get {
                return ResourceManager.GetString("CopyPageToNewDocument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to An error occured during a copy or paste operation..
        /// </summary>
        public static string CopyPaste_ErrorOccured {
            get {
                return ResourceManager.GetString("CopyPaste_ErrorOccured", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The batch structure does not allow pasting the item..
        /// </summary>
        public static string CopyPaste_InvalidStructure {
            get {
                return ResourceManager.GetString("CopyPaste_InvalidStructure", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The item to be pasted was lost..
        /// </summary>
        public static string CopyPaste_ItemLost {
            get {
                return ResourceManager.GetString("CopyPaste_ItemLost", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Problems.
        /// </summary>
        public static string CurrentProblemPanelTitle {
            get {
                return ResourceManager.GetString("CurrentProblemPanelTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Unknown.
        /// </summary>
        public static string DefaultExtractionClassName {
            get {
                return ResourceManager.GetString("DefaultExtractionClassName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Delete document.
        /// </summary>
        public static string DeleteDocumentMenuItemLabel {
            get {
                return ResourceManager.GetString("DeleteDocumentMenuItemLabel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Are you sure that you want to delete the selected document?.
        /// </summary>
        public static string DeleteDocumentOkCancel {
            get {
                return ResourceManager.GetString("DeleteDocumentOkCancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Are you sure that you want to delete {0} documents?.
        /// </summary>
        public static string DeleteDocumentsOkCancel {
            get {
                return ResourceManager.GetString("DeleteDocumentsOkCancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Delete page.
        /// </summary>
        public static string DeletePageMenuItemLabel {
            get {
                return ResourceManager.GetString("DeletePageMenuItemLabel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Are you sure that you want to delete the selected page(s)?.
        /// </summary>
        public static string DeletePageOkCancel {
            get {
                return ResourceManager.GetString("DeletePageOkCancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to You are deleting the last page of the document. The entire document will be deleted..
        /// </summary>
        public static string DeletingLastPageOfDocument {
            get {
                return ResourceManager.GetString("DeletingLastPageOfDocument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The document has been copied..
        /// </summary>
        public static string DocumentCopied {
            get {
                return ResourceManager.GetString("DocumentCopied", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Document Viewer.
        /// </summary>
        public static string DocumentViewerPanelTitle {
            get {
                return ResourceManager.GetString("DocumentViewerPanelTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The document was forced to be (re)classified as valid..
        /// </summary>
        public static string ForcedValidDefaultReason {
            get {
                return ResourceManager.GetString("ForcedValidDefaultReason", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Force to be valid.
        /// </summary>
        public static string ForceMenuItemLabel {
            get {
                return ResourceManager.GetString("ForceMenuItemLabel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to There was a problem loading a page..
        /// </summary>
        public static string IFLoadBitmapPageError {
            get {
                return ResourceManager.GetString("IFLoadBitmapPageError", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to There was a problem loading a thumbnail..
        /// </summary>
        public static string IFLoadThumbnailError {
            get {
                return ResourceManager.GetString("IFLoadThumbnailError", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Rotating large numbers of pages may take a few moments. Please be patient..
        /// </summary>
        public static string Info_RotatingManyPagesTakesLong {
            get {
                return ResourceManager.GetString("Info_RotatingManyPagesTakesLong", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Suggested type:.
        /// </summary>
        public static string LBL_SuggestedClass {
            get {
                return ResourceManager.GetString("LBL_SuggestedClass", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Are you sure that you want to merge all selected documents?.
        /// </summary>
        public static string MergeDocumentOkCancel {
            get {
                return ResourceManager.GetString("MergeDocumentOkCancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Merge selected.
        /// </summary>
        public static string MergeSelected {
            get {
                return ResourceManager.GetString("MergeSelected", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Merge to previous.
        /// </summary>
        public static string MergeToPrevious {
            get {
                return ResourceManager.GetString("MergeToPrevious", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move down.
        /// </summary>
        public static string MoveDownMenuItem {
            get {
                return ResourceManager.GetString("MoveDownMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move to left.
        /// </summary>
        public static string MovePageLeftMenuItem {
            get {
                return ResourceManager.GetString("MovePageLeftMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move to right.
        /// </summary>
        public static string MovePageRightMenuItem {
            get {
                return ResourceManager.GetString("MovePageRightMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move to document first page..
        /// </summary>
        public static string MovePageToBeginMenuItem {
            get {
                return ResourceManager.GetString("MovePageToBeginMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move to document last page.
        /// </summary>
        public static string MovePageToEndMenuItem {
            get {
                return ResourceManager.GetString("MovePageToEndMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move to top.
        /// </summary>
        public static string MoveToBeginMenuItem {
            get {
                return ResourceManager.GetString("MoveToBeginMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move to bottom.
        /// </summary>
        public static string MoveToEndMenuItem {
            get {
                return ResourceManager.GetString("MoveToEndMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Move up.
        /// </summary>
        public static string MoveUpMenuItem {
            get {
                return ResourceManager.GetString("MoveUpMenuItem", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to You must keep at least one page..
        /// </summary>
        public static string MSG_DeleteOnlyPage {
            get {
                return ResourceManager.GetString("MSG_DeleteOnlyPage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The verification process indicated that the class is not valid. this operation has been cancelled..
        /// </summary>
        public static string MSG_SCRIPT_ClassNotValid_BeforeChangeClass {
            get {
                return ResourceManager.GetString("MSG_SCRIPT_ClassNotValid_BeforeChangeClass", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to The verification process indicated that the document is not valid. The document can not be split..
        /// </summary>
        public static string MSG_SCRIPT_ClassNotValid_BeforeSplitDocument {
            get {
                return ResourceManager.GetString("MSG_SCRIPT_ClassNotValid_BeforeSplitDocument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to {0} of {1} pages.
        /// </summary>
        public static string NumPagesLabelMultiple {
            get {
                return ResourceManager.GetString("NumPagesLabelMultiple", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to {0} page.
        /// </summary>
        public static string NumPagesLabelSingle {
            get {
                return ResourceManager.GetString("NumPagesLabelSingle", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Paste.
        /// </summary>
        public static string Paste {
            get {
                return ResourceManager.GetString("Paste", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do you want to rotate the batch?.
        /// </summary>
        public static string Question_RotateBatch {
            get {
                return ResourceManager.GetString("Question_RotateBatch", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do you want to rotate the document?.
        /// </summary>
        public static string Question_RotateDocument {
            get {
                return ResourceManager.GetString("Question_RotateDocument", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do you want to rotate the selected documents?.
        /// </summary>
        public static string Question_RotateDocuments {
            get {
                return ResourceManager.GetString("Question_RotateDocuments", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Mark as invalid.
        /// </summary>
        public static string RejectMenuItemLabel {
            get {
                return ResourceManager.GetString("RejectMenuItemLabel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Split before selected page.
        /// </summary>
        public static string SplitBeforeCurrentPage {
            get {
                return ResourceManager.GetString("SplitBeforeCurrentPage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Hold down the &lt;Ctrl&gt; key to select multiple thumbnails..
        /// </summary>
        public static string ToolTip_ReadOnly {
            get {
                return ResourceManager.GetString("ToolTip_ReadOnly", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Unforce.
        /// </summary>
        public static string UnForceMenuItemLabel {
            get {
                return ResourceManager.GetString("UnForceMenuItemLabel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Unmark as invalid.
        /// </summary>
        public static string UnRejectMenuItemLabel {
            get {
                return ResourceManager.GetString("UnRejectMenuItemLabel", resourceCulture);
            }
        }
    }
}

#pragma warning restore 1591
