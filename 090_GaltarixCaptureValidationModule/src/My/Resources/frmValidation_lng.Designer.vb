Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class frmValidation_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Capture.Validation.Module.frmValidation_lng", GetType(frmValidation_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &amp;Batch.
        '''</summary>
        Friend Shared ReadOnly Property Category_Batch() As String
            Get
                Return ResourceManager.GetString("Category_Batch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document.
        '''</summary>
        Friend Shared ReadOnly Property Category_Document() As String
            Get
                Return ResourceManager.GetString("Category_Document", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &amp;Edit.
        '''</summary>
        Friend Shared ReadOnly Property Category_Edit() As String
            Get
                Return ResourceManager.GetString("Category_Edit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field.
        '''</summary>
        Friend Shared ReadOnly Property Category_Field() As String
            Get
                Return ResourceManager.GetString("Category_Field", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder.
        '''</summary>
        Friend Shared ReadOnly Property Category_Folder() As String
            Get
                Return ResourceManager.GetString("Category_Folder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &amp;Help.
        '''</summary>
        Friend Shared ReadOnly Property Category_Help() As String
            Get
                Return ResourceManager.GetString("Category_Help", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Options.
        '''</summary>
        Friend Shared ReadOnly Property Category_Options() As String
            Get
                Return ResourceManager.GetString("Category_Options", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to P&amp;age.
        '''</summary>
        Friend Shared ReadOnly Property Category_Page() As String
            Get
                Return ResourceManager.GetString("Category_Page", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to View.
        '''</summary>
        Friend Shared ReadOnly Property Category_View() As String
            Get
                Return ResourceManager.GetString("Category_View", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch content.
        '''</summary>
        Friend Shared ReadOnly Property DockPanelBatchContent() As String
            Get
                Return ResourceManager.GetString("DockPanelBatchContent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Note.
        '''</summary>
        Friend Shared ReadOnly Property DocNote() As String
            Get
                Return ResourceManager.GetString("DocNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document modification is not allowed..
        '''</summary>
        Friend Shared ReadOnly Property Error_DocumentModification() As String
            Get
                Return ResourceManager.GetString("Error_DocumentModification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No new document has been created..
        '''</summary>
        Friend Shared ReadOnly Property Error_NoDocumentCreated() As String
            Get
                Return ResourceManager.GetString("Error_NoDocumentCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No Mailroom document available..
        '''</summary>
        Friend Shared ReadOnly Property Error_NoMailroomDocumentAvailable() As String
            Get
                Return ResourceManager.GetString("Error_NoMailroomDocumentAvailable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page modification is not allowed..
        '''</summary>
        Friend Shared ReadOnly Property Error_PageRotated() As String
            Get
                Return ResourceManager.GetString("Error_PageRotated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This batch has to go to Batch Postprocessing server to complete processing..
        '''</summary>
        Friend Shared ReadOnly Property ErrorBatchNeedServerProcessing() As String
            Get
                Return ResourceManager.GetString("ErrorBatchNeedServerProcessing", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Project doesn&apos;t exist..
        '''</summary>
        Friend Shared ReadOnly Property ErrorProjectNotExisting() As String
            Get
                Return ResourceManager.GetString("ErrorProjectNotExisting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch cannot be sent to Batch Manager server..
        '''</summary>
        Friend Shared ReadOnly Property ErrorSendBatchToServer() As String
            Get
                Return ResourceManager.GetString("ErrorSendBatchToServer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tagged image file format|*.tif|All files|*.*.
        '''</summary>
        Friend Shared ReadOnly Property FileFilter_TIF() As String
            Get
                Return ResourceManager.GetString("FileFilter_TIF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Portable Document Format (*.pdf)|*.pdf| Tagged image file format|*.tif|| All files|*.* .
        '''</summary>
        Friend Shared ReadOnly Property FileFilter_TIF_PDF() As String
            Get
                Return ResourceManager.GetString("FileFilter_TIF_PDF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Goto Document.
        '''</summary>
        Friend Shared ReadOnly Property Goto_Document() As String
            Get
                Return ResourceManager.GetString("Goto Document", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Goto Page.
        '''</summary>
        Friend Shared ReadOnly Property Goto_Page() As String
            Get
                Return ResourceManager.GetString("Goto Page", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch structure modified..
        '''</summary>
        Friend Shared ReadOnly Property Info_AutoFolderingBatchStructureModified() As String
            Get
                Return ResourceManager.GetString("Info_AutoFolderingBatchStructureModified", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document class changed..
        '''</summary>
        Friend Shared ReadOnly Property Info_AutoFolderingDocumentClassChanged() As String
            Get
                Return ResourceManager.GetString("Info_AutoFolderingDocumentClassChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to One or more document fields modified..
        '''</summary>
        Friend Shared ReadOnly Property Info_AutoFolderingDocumentFieldsModified() As String
            Get
                Return ResourceManager.GetString("Info_AutoFolderingDocumentFieldsModified", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to One or more documents and pages modified..
        '''</summary>
        Friend Shared ReadOnly Property Info_AutoFolderingDocumentsStructureModified() As String
            Get
                Return ResourceManager.GetString("Info_AutoFolderingDocumentsStructureModified", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder fields modified..
        '''</summary>
        Friend Shared ReadOnly Property Info_AutoFolderingFolderFieldsModified() As String
            Get
                Return ResourceManager.GetString("Info_AutoFolderingFolderFieldsModified", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch edit mode changed..
        '''</summary>
        Friend Shared ReadOnly Property Info_BatchEditModeChanged() As String
            Get
                Return ResourceManager.GetString("Info_BatchEditModeChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The batch has been sent to Quality Control..
        '''</summary>
        Friend Shared ReadOnly Property Info_BatchSendToQC() As String
            Get
                Return ResourceManager.GetString("Info_BatchSendToQC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Are you sure the selected file should be deleted?.
        '''</summary>
        Friend Shared ReadOnly Property Info_DeleteFileXDoc() As String
            Get
                Return ResourceManager.GetString("Info_DeleteFileXDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar of following pattern: Document added.
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentAdded() As String
            Get
                Return ResourceManager.GetString("Info_DocumentAdded", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document cleared.
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentCleared() As String
            Get
                Return ResourceManager.GetString("Info_DocumentCleared", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document copied.
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentCopied() As String
            Get
                Return ResourceManager.GetString("Info_DocumentCopied", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document deleted.
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentDeleted() As String
            Get
                Return ResourceManager.GetString("Info_DocumentDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The document has been completely deleted. Additional editing not possible.
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentDeletedPageCount0() As String
            Get
                Return ResourceManager.GetString("Info_DocumentDeletedPageCount0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar of following pattern: Document loaded.
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentLoaded() As String
            Get
                Return ResourceManager.GetString("Info_DocumentLoaded", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document created by merging..
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentMerged() As String
            Get
                Return ResourceManager.GetString("Info_DocumentMerged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document moved.
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentMoved() As String
            Get
                Return ResourceManager.GetString("Info_DocumentMoved", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page just rotated..
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentRotated() As String
            Get
                Return ResourceManager.GetString("Info_DocumentRotated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document created by splitting..
        '''</summary>
        Friend Shared ReadOnly Property Info_DocumentSplitted() As String
            Get
                Return ResourceManager.GetString("Info_DocumentSplitted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder deleted.
        '''</summary>
        Friend Shared ReadOnly Property Info_FolderDeleted() As String
            Get
                Return ResourceManager.GetString("Info_FolderDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder created by merging..
        '''</summary>
        Friend Shared ReadOnly Property Info_FolderMerged() As String
            Get
                Return ResourceManager.GetString("Info_FolderMerged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder moved.
        '''</summary>
        Friend Shared ReadOnly Property Info_FolderMoved() As String
            Get
                Return ResourceManager.GetString("Info_FolderMoved", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder created by splitting..
        '''</summary>
        Friend Shared ReadOnly Property Info_FolderSplitted() As String
            Get
                Return ResourceManager.GetString("Info_FolderSplitted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to New document created from selection..
        '''</summary>
        Friend Shared ReadOnly Property Info_NewDocumentCreated() As String
            Get
                Return ResourceManager.GetString("Info_NewDocumentCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to New Folder has been created..
        '''</summary>
        Friend Shared ReadOnly Property Info_NewFolderCreated() As String
            Get
                Return ResourceManager.GetString("Info_NewFolderCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to New document created..
        '''</summary>
        Friend Shared ReadOnly Property Info_NewXDocumentCreated() As String
            Get
                Return ResourceManager.GetString("Info_NewXDocumentCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Created document has been renamed..
        '''</summary>
        Friend Shared ReadOnly Property Info_NewXDocumentCreatedNameChanged() As String
            Get
                Return ResourceManager.GetString("Info_NewXDocumentCreatedNameChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document creation aborted. No valid file available for use..
        '''</summary>
        Friend Shared ReadOnly Property Info_NoXDoc() As String
            Get
                Return ResourceManager.GetString("Info_NoXDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page added.
        '''</summary>
        Friend Shared ReadOnly Property Info_PageAdded() As String
            Get
                Return ResourceManager.GetString("Info_PageAdded", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page copied.
        '''</summary>
        Friend Shared ReadOnly Property Info_PageCopied() As String
            Get
                Return ResourceManager.GetString("Info_PageCopied", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page deleted.
        '''</summary>
        Friend Shared ReadOnly Property Info_PageDeleted() As String
            Get
                Return ResourceManager.GetString("Info_PageDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page moved.
        '''</summary>
        Friend Shared ReadOnly Property Info_PageMoved() As String
            Get
                Return ResourceManager.GetString("Info_PageMoved", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Pages added.
        '''</summary>
        Friend Shared ReadOnly Property Info_PagesAdded() As String
            Get
                Return ResourceManager.GetString("Info_PagesAdded", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Pages changed.
        '''</summary>
        Friend Shared ReadOnly Property Info_PagesChanged() As String
            Get
                Return ResourceManager.GetString("Info_PagesChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Pages deleted.
        '''</summary>
        Friend Shared ReadOnly Property Info_PagesDeleted() As String
            Get
                Return ResourceManager.GetString("Info_PagesDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Pages modification date changed..
        '''</summary>
        Friend Shared ReadOnly Property Info_PagesModificationDateChanged() As String
            Get
                Return ResourceManager.GetString("Info_PagesModificationDateChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Do you want to save the page changed..
        '''</summary>
        Friend Shared ReadOnly Property Info_SaveChangesToXDocument() As String
            Get
                Return ResourceManager.GetString("Info_SaveChangesToXDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder has been changed.
        '''</summary>
        Friend Shared ReadOnly Property Info_SaveRootXFolder() As String
            Get
                Return ResourceManager.GetString("Info_SaveRootXFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The batch contains loose pages that are routed to Quality Control..
        '''</summary>
        Friend Shared ReadOnly Property InfoBatchSendToQC_LoosePages() As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_LoosePages", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to the number of documents rejected in Quality Control is {0,number,integer}..
        '''</summary>
        Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedDocs() As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_RejectedDocs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to the number of pages rejected in Quality Control is {0,number,integer}..
        '''</summary>
        Friend Shared ReadOnly Property InfoBatchSendToQC_RejectedPages() As String
            Get
                Return ResourceManager.GetString("InfoBatchSendToQC_RejectedPages", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid document index.
        '''</summary>
        Friend Shared ReadOnly Property Invalid_document_index() As String
            Get
                Return ResourceManager.GetString("Invalid document index", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid page index.
        '''</summary>
        Friend Shared ReadOnly Property Invalid_page_index() As String
            Get
                Return ResourceManager.GetString("Invalid page index", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid batch ID..
        '''</summary>
        Friend Shared ReadOnly Property InvalidBatchID() As String
            Get
                Return ResourceManager.GetString("InvalidBatchID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Caps Lock.
        '''</summary>
        Friend Shared ReadOnly Property Keyboard_CapsLock() As String
            Get
                Return ResourceManager.GetString("Keyboard_CapsLock", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Insert.
        '''</summary>
        Friend Shared ReadOnly Property Keyboard_Insert() As String
            Get
                Return ResourceManager.GetString("Keyboard_Insert", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Num Lock.
        '''</summary>
        Friend Shared ReadOnly Property Keyboard_NumLock() As String
            Get
                Return ResourceManager.GetString("Keyboard_NumLock", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to About....
        '''</summary>
        Friend Shared ReadOnly Property MenuAbout() As String
            Get
                Return ResourceManager.GetString("MenuAbout", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Advanced continuous entry fields (any field).
        '''</summary>
        Friend Shared ReadOnly Property MenuACFields() As String
            Get
                Return ResourceManager.GetString("MenuACFields", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add document.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddDocument() As String
            Get
                Return ResourceManager.GetString("MenuAddDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add document before.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddDocumentBefore() As String
            Get
                Return ResourceManager.GetString("MenuAddDocumentBefore", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add page after.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddPage() As String
            Get
                Return ResourceManager.GetString("MenuAddPage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Add page before.
        '''</summary>
        Friend Shared ReadOnly Property MenuAddPageBefore() As String
            Get
                Return ResourceManager.GetString("MenuAddPageBefore", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Autofoldering.
        '''</summary>
        Friend Shared ReadOnly Property MenuAutoFoldering() As String
            Get
                Return ResourceManager.GetString("MenuAutoFoldering", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Automatic zoom.
        '''</summary>
        Friend Shared ReadOnly Property MenuAutomaticZoom() As String
            Get
                Return ResourceManager.GetString("MenuAutomaticZoom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch.
        '''</summary>
        Friend Shared ReadOnly Property MenuBatch() As String
            Get
                Return ResourceManager.GetString("MenuBatch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch content.
        '''</summary>
        Friend Shared ReadOnly Property MenuBatchContent() As String
            Get
                Return ResourceManager.GetString("MenuBatchContent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Best fit.
        '''</summary>
        Friend Shared ReadOnly Property MenuBestFit() As String
            Get
                Return ResourceManager.GetString("MenuBestFit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reset all fields.
        '''</summary>
        Friend Shared ReadOnly Property MenuClearAllFields() As String
            Get
                Return ResourceManager.GetString("MenuClearAllFields", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reset current Field.
        '''</summary>
        Friend Shared ReadOnly Property MenuClearCurrentField() As String
            Get
                Return ResourceManager.GetString("MenuClearCurrentField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Close batch and validate.
        '''</summary>
        Friend Shared ReadOnly Property MenuCloseBatch() As String
            Get
                Return ResourceManager.GetString("MenuCloseBatch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Validate document.
        '''</summary>
        Friend Shared ReadOnly Property MenuConfirmDocument() As String
            Get
                Return ResourceManager.GetString("MenuConfirmDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Contents.
        '''</summary>
        Friend Shared ReadOnly Property MenuContents() As String
            Get
                Return ResourceManager.GetString("MenuContents", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copy.
        '''</summary>
        Friend Shared ReadOnly Property MenuCopy() As String
            Get
                Return ResourceManager.GetString("MenuCopy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Create document from selection.
        '''</summary>
        Friend Shared ReadOnly Property MenuCreateDocument() As String
            Get
                Return ResourceManager.GetString("MenuCreateDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Create folder from selection.
        '''</summary>
        Friend Shared ReadOnly Property MenuCreateFolder() As String
            Get
                Return ResourceManager.GetString("MenuCreateFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Current Page in Bottom Left of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuCurrentPageBottomLeft() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageBottomLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Current Page in Bottom Right of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuCurrentPageBottomRight() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageBottomRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Current Page in Top Left of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuCurrentPageTopLeft() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageTopLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Current Page in Top Right of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuCurrentPageTopRight() As String
            Get
                Return ResourceManager.GetString("MenuCurrentPageTopRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cut.
        '''</summary>
        Friend Shared ReadOnly Property MenuCut() As String
            Get
                Return ResourceManager.GetString("MenuCut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Delete page.
        '''</summary>
        Friend Shared ReadOnly Property MenuDelete() As String
            Get
                Return ResourceManager.GetString("MenuDelete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Display color image.
        '''</summary>
        Friend Shared ReadOnly Property MenuDisplayColorImage() As String
            Get
                Return ResourceManager.GetString("MenuDisplayColorImage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Re-Dock Document Editor.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockInplaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuDockInplaceEditor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Inplace Editor.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeInplaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeInplaceEditor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Inplace Editor at the Bottom.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeInplaceEditorBottom() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeInplaceEditorBottom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Inplace Editor at the Top.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeInplaceEditorTop() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeInplaceEditorTop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Image Viewer.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeViewer() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Image Viewer at the Bottom.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeViewerBottom() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerBottom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Image Viewer at the Left.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeViewerLeft() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Image Viewer at the Right.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeViewerRight() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Dock Image Viewer at the Top.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockTypeViewerTop() As String
            Get
                Return ResourceManager.GetString("MenuDockTypeViewerTop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Re-Dock Image Viewer.
        '''</summary>
        Friend Shared ReadOnly Property MenuDockViewer() As String
            Get
                Return ResourceManager.GetString("MenuDockViewer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document.
        '''</summary>
        Friend Shared ReadOnly Property MenuDocument() As String
            Get
                Return ResourceManager.GetString("MenuDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit.
        '''</summary>
        Friend Shared ReadOnly Property MenuEdit() As String
            Get
                Return ResourceManager.GetString("MenuEdit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit batch.
        '''</summary>
        Friend Shared ReadOnly Property MenuEditBatch() As String
            Get
                Return ResourceManager.GetString("MenuEditBatch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Exit.
        '''</summary>
        Friend Shared ReadOnly Property MenuExit() As String
            Get
                Return ResourceManager.GetString("MenuExit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field.
        '''</summary>
        Friend Shared ReadOnly Property MenuField() As String
            Get
                Return ResourceManager.GetString("MenuField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to first document.
        '''</summary>
        Friend Shared ReadOnly Property MenuFirstDocument() As String
            Get
                Return ResourceManager.GetString("MenuFirstDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to first folder.
        '''</summary>
        Friend Shared ReadOnly Property MenuFirstFolder() As String
            Get
                Return ResourceManager.GetString("MenuFirstFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to first page.
        '''</summary>
        Friend Shared ReadOnly Property MenuFirstPage() As String
            Get
                Return ResourceManager.GetString("MenuFirstPage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to First Page in Bottom Left of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuFirstPageBottomLeft() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageBottomLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to First Page in Bottom Right of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuFirstPageBottomRight() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageBottomRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to First Page in Top Left of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuFirstPageTopLeft() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageTopLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to First Page in Top Right of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuFirstPageTopRight() As String
            Get
                Return ResourceManager.GetString("MenuFirstPageTopRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fit to width.
        '''</summary>
        Friend Shared ReadOnly Property MenuFitToWidth() As String
            Get
                Return ResourceManager.GetString("MenuFitToWidth", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Float Document Editor.
        '''</summary>
        Friend Shared ReadOnly Property MenuFloatInPlaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuFloatInPlaceEditor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Float Image Viewer.
        '''</summary>
        Friend Shared ReadOnly Property MenuFloatViewer() As String
            Get
                Return ResourceManager.GetString("MenuFloatViewer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder.
        '''</summary>
        Friend Shared ReadOnly Property MenuFolder() As String
            Get
                Return ResourceManager.GetString("MenuFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Force all fields valid.
        '''</summary>
        Friend Shared ReadOnly Property MenuForceAllFieldsValid() As String
            Get
                Return ResourceManager.GetString("MenuForceAllFieldsValid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to document....
        '''</summary>
        Friend Shared ReadOnly Property MenuGoToDocument() As String
            Get
                Return ResourceManager.GetString("MenuGoToDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Help.
        '''</summary>
        Friend Shared ReadOnly Property MenuHelp() As String
            Get
                Return ResourceManager.GetString("MenuHelp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document Editor.
        '''</summary>
        Friend Shared ReadOnly Property MenuInPlaceEditor() As String
            Get
                Return ResourceManager.GetString("MenuInPlaceEditor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Insert annotation.
        '''</summary>
        Friend Shared ReadOnly Property MenuInsertAnnotation() As String
            Get
                Return ResourceManager.GetString("MenuInsertAnnotation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to last document.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastDocument() As String
            Get
                Return ResourceManager.GetString("MenuLastDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to last folder.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastFolder() As String
            Get
                Return ResourceManager.GetString("MenuLastFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to last page.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastPage() As String
            Get
                Return ResourceManager.GetString("MenuLastPage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last Page in Bottom Left of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastPageBottomLeft() As String
            Get
                Return ResourceManager.GetString("MenuLastPageBottomLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last Page in Bottom Right of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastPageBottomRight() As String
            Get
                Return ResourceManager.GetString("MenuLastPageBottomRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last Page in Top Left of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastPageTopLeft() As String
            Get
                Return ResourceManager.GetString("MenuLastPageTopLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Last Page in Top Right of Screen.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastPageTopRight() As String
            Get
                Return ResourceManager.GetString("MenuLastPageTopRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copy Last Value.
        '''</summary>
        Friend Shared ReadOnly Property MenuLastValue() As String
            Get
                Return ResourceManager.GetString("MenuLastValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Merge.
        '''</summary>
        Friend Shared ReadOnly Property MenuMerge() As String
            Get
                Return ResourceManager.GetString("MenuMerge", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to next document.
        '''</summary>
        Friend Shared ReadOnly Property MenuNextDocument() As String
            Get
                Return ResourceManager.GetString("MenuNextDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Next Field.
        '''</summary>
        Friend Shared ReadOnly Property MenuNextField() As String
            Get
                Return ResourceManager.GetString("MenuNextField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to next folder.
        '''</summary>
        Friend Shared ReadOnly Property MenuNextFolder() As String
            Get
                Return ResourceManager.GetString("MenuNextFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Next invalid Field.
        '''</summary>
        Friend Shared ReadOnly Property MenuNextInvalidField() As String
            Get
                Return ResourceManager.GetString("MenuNextInvalidField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to next page.
        '''</summary>
        Friend Shared ReadOnly Property MenuNextPage() As String
            Get
                Return ResourceManager.GetString("MenuNextPage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Online Learning (Manual).
        '''</summary>
        Friend Shared ReadOnly Property MenuOnlineLearningGeneric() As String
            Get
                Return ResourceManager.GetString("MenuOnlineLearningGeneric", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Online Learning (Auto).
        '''</summary>
        Friend Shared ReadOnly Property MenuOnlineLearningSpecific() As String
            Get
                Return ResourceManager.GetString("MenuOnlineLearningSpecific", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Open batch.
        '''</summary>
        Friend Shared ReadOnly Property MenuOpenBatch() As String
            Get
                Return ResourceManager.GetString("MenuOpenBatch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Options.
        '''</summary>
        Friend Shared ReadOnly Property MenuOptions() As String
            Get
                Return ResourceManager.GetString("MenuOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page.
        '''</summary>
        Friend Shared ReadOnly Property MenuPage() As String
            Get
                Return ResourceManager.GetString("MenuPage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Image details.
        '''</summary>
        Friend Shared ReadOnly Property MenuPageProperties() As String
            Get
                Return ResourceManager.GetString("MenuPageProperties", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Paste.
        '''</summary>
        Friend Shared ReadOnly Property MenuPaste() As String
            Get
                Return ResourceManager.GetString("MenuPaste", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to previous document.
        '''</summary>
        Friend Shared ReadOnly Property MenuPreviousDocument() As String
            Get
                Return ResourceManager.GetString("MenuPreviousDocument", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Previous Field.
        '''</summary>
        Friend Shared ReadOnly Property MenuPreviousField() As String
            Get
                Return ResourceManager.GetString("MenuPreviousField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to previous folder.
        '''</summary>
        Friend Shared ReadOnly Property MenuPreviousFolder() As String
            Get
                Return ResourceManager.GetString("MenuPreviousFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Previous invalid Field.
        '''</summary>
        Friend Shared ReadOnly Property MenuPreviousInvalidField() As String
            Get
                Return ResourceManager.GetString("MenuPreviousInvalidField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Go to previous page.
        '''</summary>
        Friend Shared ReadOnly Property MenuPreviousPage() As String
            Get
                Return ResourceManager.GetString("MenuPreviousPage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reclassification.
        '''</summary>
        Friend Shared ReadOnly Property MenuReclassification() As String
            Get
                Return ResourceManager.GetString("MenuReclassification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Repeat.
        '''</summary>
        Friend Shared ReadOnly Property MenuRedo() As String
            Get
                Return ResourceManager.GetString("MenuRedo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reject.
        '''</summary>
        Friend Shared ReadOnly Property MenuReject() As String
            Get
                Return ResourceManager.GetString("MenuReject", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reset window position.
        '''</summary>
        Friend Shared ReadOnly Property MenuResetWindowPos() As String
            Get
                Return ResourceManager.GetString("MenuResetWindowPos", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rotate Left.
        '''</summary>
        Friend Shared ReadOnly Property MenuRotateLeft() As String
            Get
                Return ResourceManager.GetString("MenuRotateLeft", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rotate Right.
        '''</summary>
        Friend Shared ReadOnly Property MenuRotateRight() As String
            Get
                Return ResourceManager.GetString("MenuRotateRight", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Save.
        '''</summary>
        Friend Shared ReadOnly Property MenuSave() As String
            Get
                Return ResourceManager.GetString("MenuSave", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Language.
        '''</summary>
        Friend Shared ReadOnly Property MenuSelectLanguage() As String
            Get
                Return ResourceManager.GetString("MenuSelectLanguage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Settings.
        '''</summary>
        Friend Shared ReadOnly Property MenuSettings() As String
            Get
                Return ResourceManager.GetString("MenuSettings", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show annotations.
        '''</summary>
        Friend Shared ReadOnly Property MenuShowAnnotations() As String
            Get
                Return ResourceManager.GetString("MenuShowAnnotations", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show script.
        '''</summary>
        Friend Shared ReadOnly Property MenuShowScript() As String
            Get
                Return ResourceManager.GetString("MenuShowScript", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Split.
        '''</summary>
        Friend Shared ReadOnly Property MenuSplit() As String
            Get
                Return ResourceManager.GetString("MenuSplit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Suspend.
        '''</summary>
        Friend Shared ReadOnly Property MenuSuspendBatch() As String
            Get
                Return ResourceManager.GetString("MenuSuspendBatch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Undo.
        '''</summary>
        Friend Shared ReadOnly Property MenuUndo() As String
            Get
                Return ResourceManager.GetString("MenuUndo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Unreject.
        '''</summary>
        Friend Shared ReadOnly Property MenuUnreject() As String
            Get
                Return ResourceManager.GetString("MenuUnreject", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &amp;View.
        '''</summary>
        Friend Shared ReadOnly Property MenuView() As String
            Get
                Return ResourceManager.GetString("MenuView", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Viewer.
        '''</summary>
        Friend Shared ReadOnly Property MenuViewer() As String
            Get
                Return ResourceManager.GetString("MenuViewer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Zoom In.
        '''</summary>
        Friend Shared ReadOnly Property MenuZoomIn() As String
            Get
                Return ResourceManager.GetString("MenuZoomIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Zoom Out.
        '''</summary>
        Friend Shared ReadOnly Property MenuZoomOut() As String
            Get
                Return ResourceManager.GetString("MenuZoomOut", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to &amp;Zoom to....
        '''</summary>
        Friend Shared ReadOnly Property MenuZoomTo() As String
            Get
                Return ResourceManager.GetString("MenuZoomTo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to All documents are valid. Close batch and validate..
        '''</summary>
        Friend Shared ReadOnly Property Msg_AllDocsValidCloseBatch() As String
            Get
                Return ResourceManager.GetString("Msg_AllDocsValidCloseBatch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to All documents are valid. Close batch and validate. Afterwards, if the batch contains at least one invalid document, a partial batch release is started with the flag &apos;Release after close batch&apos; being deactivated..
        '''</summary>
        Friend Shared ReadOnly Property Msg_AllDocsValidCloseBatchPartialBatchRelease() As String
            Get
                Return ResourceManager.GetString("Msg_AllDocsValidCloseBatchPartialBatchRelease", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No form type assigned to document..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Error_NoFormTypeAssigned() As String
            Get
                Return ResourceManager.GetString("Msg_Error_NoFormTypeAssigned", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No valid TIF page saved into the document.
        '''
        '''At least one TIF page is required..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Error_NoValidTIF() As String
            Get
                Return ResourceManager.GetString("Msg_Error_NoValidTIF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No document available..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Error_NoXDoc() As String
            Get
                Return ResourceManager.GetString("Msg_Error_NoXDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Adding pages is not supported in this editor mode..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Error_PagesAdded() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesAdded", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Changing pages is not supported in this editor mode..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Error_PagesChanged() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Deleting pages is not supported in this editor mode..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Error_PagesDeleted() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesDeleted", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Changing pages modification date is not supported in this editor mode..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Error_PagesModificationDateChanged() As String
            Get
                Return ResourceManager.GetString("Msg_Error_PagesModificationDateChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The batch contains color tiff/jpg images that are not allowed in document scan mode..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Info_ColorImagesNotAllowed() As String
            Get
                Return ResourceManager.GetString("Msg_Info_ColorImagesNotAllowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to These files will be ignored..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Info_ColorImagesNotAllowedContinue() As String
            Get
                Return ResourceManager.GetString("Msg_Info_ColorImagesNotAllowedContinue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The batch contains color tiff/jpg images that are not allowed in document scan mode.
        '''
        '''To store those color pages in the selected document, select a target black and white document..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Info_CopyingColorImagesNotAllowed() As String
            Get
                Return ResourceManager.GetString("Msg_Info_CopyingColorImagesNotAllowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to In document scan mode only one new pdf per document is allowed..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Info_MultiplePDFNotAllowed() As String
            Get
                Return ResourceManager.GetString("Msg_Info_MultiplePDFNotAllowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The batch contains non-tif or multipage tif files that are not allowed in document scan mode..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Info_NonTifsNotAllowed() As String
            Get
                Return ResourceManager.GetString("Msg_Info_NonTifsNotAllowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to These files will be ignored..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Info_NonTifsNotAllowedContinue() As String
            Get
                Return ResourceManager.GetString("Msg_Info_NonTifsNotAllowedContinue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to XDocument created..
        '''</summary>
        Friend Shared ReadOnly Property Msg_Info_XDocCreated() As String
            Get
                Return ResourceManager.GetString("Msg_Info_XDocCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document number.
        '''</summary>
        Friend Shared ReadOnly Property Number() As String
            Get
                Return ResourceManager.GetString("Number", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Only numeric values are allowed.
        '''</summary>
        Friend Shared ReadOnly Property Only_numeric_values_are_allowed() As String
            Get
                Return ResourceManager.GetString("Only numeric values are allowed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to PollingTimer.
        '''</summary>
        Friend Shared ReadOnly Property PollingTimer() As String
            Get
                Return ResourceManager.GetString("PollingTimer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch rejected in Quality Control. Reject reason: {0}.
        '''</summary>
        Friend Shared ReadOnly Property STB_BatchErrorDescription() As String
            Get
                Return ResourceManager.GetString("STB_BatchErrorDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to     Document index:.
        '''</summary>
        Friend Shared ReadOnly Property STB_DocIndex() As String
            Get
                Return ResourceManager.GetString("STB_DocIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to     Document rejected in Quality Control. Reject reason: {0}.
        '''</summary>
        Friend Shared ReadOnly Property STB_DocumentRejectNote() As String
            Get
                Return ResourceManager.GetString("STB_DocumentRejectNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder rejected in Quality Control. Reject reason: {0}.
        '''</summary>
        Friend Shared ReadOnly Property STB_FolderErrorDescription() As String
            Get
                Return ResourceManager.GetString("STB_FolderErrorDescription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to     Folder index:.
        '''</summary>
        Friend Shared ReadOnly Property STB_FolderIndex() As String
            Get
                Return ResourceManager.GetString("STB_FolderIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid documents..
        '''</summary>
        Friend Shared ReadOnly Property STB_InvalidDocs() As String
            Get
                Return ResourceManager.GetString("STB_InvalidDocs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Loading document....
        '''</summary>
        Friend Shared ReadOnly Property STB_LoadDoc() As String
            Get
                Return ResourceManager.GetString("STB_LoadDoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to     Page index:.
        '''</summary>
        Friend Shared ReadOnly Property STB_PageIndex() As String
            Get
                Return ResourceManager.GetString("STB_PageIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to     Page rejected in Quality Control. Reject reason: {0}.
        '''</summary>
        Friend Shared ReadOnly Property STB_PageRejectNote() As String
            Get
                Return ResourceManager.GetString("STB_PageRejectNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ready..
        '''</summary>
        Friend Shared ReadOnly Property STB_Ready() As String
            Get
                Return ResourceManager.GetString("STB_Ready", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Batch.
        '''</summary>
        Friend Shared ReadOnly Property Toolbar_Batch() As String
            Get
                Return ResourceManager.GetString("Toolbar_Batch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Document.
        '''</summary>
        Friend Shared ReadOnly Property Toolbar_Document() As String
            Get
                Return ResourceManager.GetString("Toolbar_Document", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Edit.
        '''</summary>
        Friend Shared ReadOnly Property Toolbar_Edit() As String
            Get
                Return ResourceManager.GetString("Toolbar_Edit", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field.
        '''</summary>
        Friend Shared ReadOnly Property Toolbar_Field() As String
            Get
                Return ResourceManager.GetString("Toolbar_Field", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Folder.
        '''</summary>
        Friend Shared ReadOnly Property Toolbar_Folder() As String
            Get
                Return ResourceManager.GetString("Toolbar_Folder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Page.
        '''</summary>
        Friend Shared ReadOnly Property Toolbar_Page() As String
            Get
                Return ResourceManager.GetString("Toolbar_Page", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to View.
        '''</summary>
        Friend Shared ReadOnly Property Toolbar_View() As String
            Get
                Return ResourceManager.GetString("Toolbar_View", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to (only visible if the online learning feature is enabled).
        '''</summary>
        Friend Shared ReadOnly Property ToolTipOnlineLearningGeneric() As String
            Get
                Return ResourceManager.GetString("ToolTipOnlineLearningGeneric", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to (only visible if the online learning feature is enabled and a form type is assigned to the document).
        '''</summary>
        Friend Shared ReadOnly Property ToolTipOnlineLearningSpecific() As String
            Get
                Return ResourceManager.GetString("ToolTipOnlineLearningSpecific", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Loading......
        '''</summary>
        Friend Shared ReadOnly Property TreeInfo_Loading() As String
            Get
                Return ResourceManager.GetString("TreeInfo_Loading", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
