Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class clsMailroomBatch_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.AC7.Mailroom.BatchData.clsMailroomBatch_lng", GetType(clsMailroomBatch_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Looks up a localized string similar to AFC not Licensed.
        '</summary>
        Friend Shared ReadOnly Property AFCNotLicensed() As String
            Get
                Return ResourceManager.GetString("AFCNotLicensed", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Batch rejected by user option..
        '</summary>
        Friend Shared ReadOnly Property BatchRejectMsg() As String
            Get
                Return ResourceManager.GetString("BatchRejectMsg", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Current batch was closed..
        '</summary>
        Friend Shared ReadOnly Property Child_BatchCloseMsg() As String
            Get
                Return ResourceManager.GetString("Child_BatchCloseMsg", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Current batch was rejected..
        '</summary>
        Friend Shared ReadOnly Property Child_BatchRejectMsg() As String
            Get
                Return ResourceManager.GetString("Child_BatchRejectMsg", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to CJK Not Licensed.
        '</summary>
        Friend Shared ReadOnly Property CJKNotLicensed() As String
            Get
                Return ResourceManager.GetString("CJKNotLicensed", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to CSS encoding: {0}.
        '</summary>
        Friend Shared ReadOnly Property CSSEncodingIs() As String
            Get
                Return ResourceManager.GetString("CSSEncodingIs", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to CSS encoding is Forced By Registry to UTF7.
        '</summary>
        Friend Shared ReadOnly Property CSSEncodingIsForcedByRegistryToUTF7() As String
            Get
                Return ResourceManager.GetString("CSSEncodingIsForcedByRegistryToUTF7", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to CSS Encoding is the default UTF8.
        '</summary>
        Friend Shared ReadOnly Property CSSEncodingIsUTF8() As String
            Get
                Return ResourceManager.GetString("CSSEncodingIsUTF8", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Configuration could not find destination batch class &apos;{0}&apos;. Next batches will be created in current batch class..
        '</summary>
        Friend Shared ReadOnly Property DocRoutingBatchClassNotFound() As String
            Get
                Return ResourceManager.GetString("DocRoutingBatchClassNotFound", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Document routing cannot be performed because the next module does not support it..
        '</summary>
        Friend Shared ReadOnly Property DocRoutingNotSupported() As String
            Get
                Return ResourceManager.GetString("DocRoutingNotSupported", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Document routing cannot be performed because the next module does not support it. The Next batches will be created in current batch class..
        '</summary>
        Friend Shared ReadOnly Property DocRoutingWithBatchClassChangeNotSupported() As String
            Get
                Return ResourceManager.GetString("DocRoutingWithBatchClassChangeNotSupported", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Doc State: Not Modified.
        '</summary>
        Friend Shared ReadOnly Property DocStateNotModified() As String
            Get
                Return ResourceManager.GetString("DocStateNotModified", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Doc State: No XDoc.
        '</summary>
        Friend Shared ReadOnly Property DocStateNoXDoc() As String
            Get
                Return ResourceManager.GetString("DocStateNoXDoc", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Doc State: Pages Added.
        '</summary>
        Friend Shared ReadOnly Property DocStatePagesAdded() As String
            Get
                Return ResourceManager.GetString("DocStatePagesAdded", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Doc State: Pages Changed.
        '</summary>
        Friend Shared ReadOnly Property DocStatePagesChanged() As String
            Get
                Return ResourceManager.GetString("DocStatePagesChanged", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Doc State: Pages Deleted.
        '</summary>
        Friend Shared ReadOnly Property DocStatePagesDeleted() As String
            Get
                Return ResourceManager.GetString("DocStatePagesDeleted", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Doc State: Pages Modification Date Changed.
        '</summary>
        Friend Shared ReadOnly Property DocStatePagesModificationDateChanged() As String
            Get
                Return ResourceManager.GetString("DocStatePagesModificationDateChanged", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Checksum is different from the one in the batch file..
        '</summary>
        Friend Shared ReadOnly Property ErrChecksumHasChanged() As String
            Get
                Return ResourceManager.GetString("ErrChecksumHasChanged", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Failed to compare batch integrity data.
        '</summary>
        Friend Shared ReadOnly Property ErrMsgFailedCompareChecksums() As String
            Get
                Return ResourceManager.GetString("ErrMsgFailedCompareChecksums", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Failed to save batch integrity data.
        '</summary>
        Friend Shared ReadOnly Property ErrMsgFailedSavedChecksum() As String
            Get
                Return ResourceManager.GetString("ErrMsgFailedSavedChecksum", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Data loss may have occurred because of stream error..
        '</summary>
        Friend Shared ReadOnly Property Error_17() As String
            Get
                Return ResourceManager.GetString("Error_17", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to {0}(&apos;{1}&apos;).
        '</summary>
        Friend Shared ReadOnly Property Error_18() As String
            Get
                Return ResourceManager.GetString("Error_18", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Package not available..
        '</summary>
        Friend Shared ReadOnly Property Error_19() As String
            Get
                Return ResourceManager.GetString("Error_19", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to No lock..
        '</summary>
        Friend Shared ReadOnly Property Error_20() As String
            Get
                Return ResourceManager.GetString("Error_20", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Lock has been lost..
        '</summary>
        Friend Shared ReadOnly Property Error_21() As String
            Get
                Return ResourceManager.GetString("Error_21", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Batch marked as corrupt.
        '</summary>
        Friend Shared ReadOnly Property Error_22() As String
            Get
                Return ResourceManager.GetString("Error_22", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Incoming batch was corrupt while setting active..
        '</summary>
        Friend Shared ReadOnly Property Error_23() As String
            Get
                Return ResourceManager.GetString("Error_23", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Close failed for corrupted batches..
        '</summary>
        Friend Shared ReadOnly Property Error_24() As String
            Get
                Return ResourceManager.GetString("Error_24", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Batch cannot open..
        '</summary>
        Friend Shared ReadOnly Property Error_25() As String
            Get
                Return ResourceManager.GetString("Error_25", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Failed to load batch.
        '</summary>
        Friend Shared ReadOnly Property Error_26() As String
            Get
                Return ResourceManager.GetString("Error_26", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Failed to save batch..
        '</summary>
        Friend Shared ReadOnly Property Error_27() As String
            Get
                Return ResourceManager.GetString("Error_27", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Error while executing API functions..
        '</summary>
        Friend Shared ReadOnly Property Error_28() As String
            Get
                Return ResourceManager.GetString("Error_28", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to No child batch was found..
        '</summary>
        Friend Shared ReadOnly Property Error_29() As String
            Get
                Return ResourceManager.GetString("Error_29", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Data Update failed after rejection of the documents..
        '</summary>
        Friend Shared ReadOnly Property Error_36() As String
            Get
                Return ResourceManager.GetString("Error_36", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Failed to create new document(s)..
        '</summary>
        Friend Shared ReadOnly Property Error_37() As String
            Get
                Return ResourceManager.GetString("Error_37", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Failed to open batch via API..
        '</summary>
        Friend Shared ReadOnly Property Error_38() As String
            Get
                Return ResourceManager.GetString("Error_38", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The images have been changed..
        '</summary>
        Friend Shared ReadOnly Property Error_ImagesChanged() As String
            Get
                Return ResourceManager.GetString("Error_ImagesChanged", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to XFolder could not be properly created..
        '</summary>
        Friend Shared ReadOnly Property Error_InconsistentXFolder() As String
            Get
                Return ResourceManager.GetString("Error_InconsistentXFolder", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to PDF with modifications or small format ePDF detected in the batch (not supported)..
        '</summary>
        Friend Shared ReadOnly Property Error_Invalid_PDFeDoc() As String
            Get
                Return ResourceManager.GetString("Error_Invalid_PDFeDoc", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Galtarix Capture&apos;s document doesn&apos;t match with XDoc&apos;s document because of change in batch structure.
        '</summary>
        Friend Shared ReadOnly Property Error_KCDocumentDoesntMatchXDocDueToBatchStructureChanges() As String
            Get
                Return ResourceManager.GetString("Error_KCDocumentDoesntMatchXDocDueToBatchStructureChanges", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Error occur while batch open with PDF/TIFF format..
        '</summary>
        Friend Shared ReadOnly Property Error_Mixed_PDF_TIFF() As String
            Get
                Return ResourceManager.GetString("Error_Mixed_PDF_TIFF", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Empty XDoc file created because of change in batch structure.
        '</summary>
        Friend Shared ReadOnly Property Error_NewEmptyXDocCreatedDueToBatchStructureChanges() As String
            Get
                Return ResourceManager.GetString("Error_NewEmptyXDocCreatedDueToBatchStructureChanges", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to 0 documents in the batch..
        '</summary>
        Friend Shared ReadOnly Property Error_NoDocumentsInACBatch() As String
            Get
                Return ResourceManager.GetString("Error_NoDocumentsInACBatch", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Pages have been added to the batch that is not permitted by the project..
        '</summary>
        Friend Shared ReadOnly Property Error_PagesAdded() As String
            Get
                Return ResourceManager.GetString("Error_PagesAdded", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Pages have been deleted from the batch that is not permitted by the project..
        '</summary>
        Friend Shared ReadOnly Property Error_PagesDeleted() As String
            Get
                Return ResourceManager.GetString("Error_PagesDeleted", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Sequence has been changed..
        '</summary>
        Friend Shared ReadOnly Property Error_SequenceChanged() As String
            Get
                Return ResourceManager.GetString("Error_SequenceChanged", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Unsupported PDF format detected in the batch (not supported)..
        '</summary>
        Friend Shared ReadOnly Property Error_Unsupported_eDoc() As String
            Get
                Return ResourceManager.GetString("Error_Unsupported_eDoc", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to XRootFolder file not present.
        '</summary>
        Friend Shared ReadOnly Property Error_XRootFolderFileNotPresent() As String
            Get
                Return ResourceManager.GetString("Error_XRootFolderFileNotPresent", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Folder routing cannot be performed because the next module does not support it..
        '</summary>
        Friend Shared ReadOnly Property FolderRoutingNotSupported() As String
            Get
                Return ResourceManager.GetString("FolderRoutingNotSupported", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Folder routing cannot be performed because the next module does not support it. Next folders will be created in current batch class..
        '</summary>
        Friend Shared ReadOnly Property FolderRoutingWithBatchClassChangeNotSupported() As String
            Get
                Return ResourceManager.GetString("FolderRoutingWithBatchClassChangeNotSupported", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to No documents to process.
        '</summary>
        Friend Shared ReadOnly Property Info_NoDocumentsToProcess() As String
            Get
                Return ResourceManager.GetString("Info_NoDocumentsToProcess", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Layout Classifier not Licensed.
        '</summary>
        Friend Shared ReadOnly Property LayoutClassifierNotLicensed() As String
            Get
                Return ResourceManager.GetString("LayoutClassifierNotLicensed", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Your license for this module has expired..
        '</summary>
        Friend Shared ReadOnly Property LicenseExpired() As String
            Get
                Return ResourceManager.GetString("LicenseExpired", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Your license for this module is invalid..
        '</summary>
        Friend Shared ReadOnly Property LicenseInvalid() As String
            Get
                Return ResourceManager.GetString("LicenseInvalid", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Field Reader license for CJK languages is missing. The Field Reader will not recognize CJK characters..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_103_FieldReader() As String
            Get
                Return ResourceManager.GetString("LICERROR_103_FieldReader", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Check Reader license for CJK languages is missing. The Check Reader will not recognize CJK characters..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_104_CheckReader() As String
            Get
                Return ResourceManager.GetString("LICERROR_104_CheckReader", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Table license for CJK languages is missing. The Table Reader will not recognize CJK tables..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_12_Table() As String
            Get
                Return ResourceManager.GetString("LICERROR_12_Table", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Invoice Add-On License for CJK languages is missing. The Invoice Add-On will not recognize CJK tables..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_33_InvoiceAddOn() As String
            Get
                Return ResourceManager.GetString("LICERROR_33_InvoiceAddOn", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Invoice Add-On License for CJK languages is missing. The Add-on is acting as a Field Reader..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_34_InvoiceAddOn() As String
            Get
                Return ResourceManager.GetString("LICERROR_34_InvoiceAddOn", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Limited Locators license for CJK languages is missing. The Field Reader will ignore the CJK characters in the locators..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_35_LimLoc() As String
            Get
                Return ResourceManager.GetString("LICERROR_35_LimLoc", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Arabic languages license is missing. For Recostar and Omnipage OCR, the document will not be recognized..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_ArabicOCR() As String
            Get
                Return ResourceManager.GetString("LICERROR_ArabicOCR", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Document Separator license is missing. The Document Separator will not be supported..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_DocSep() As String
            Get
                Return ResourceManager.GetString("LICERROR_DocSep", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Document Reader license is missing, module will run in demo mode..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_DocumentReader() As String
            Get
                Return ResourceManager.GetString("LICERROR_DocumentReader", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Kadmos license is missing, Kadmos will not connect..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_Kadmos() As String
            Get
                Return ResourceManager.GetString("LICERROR_Kadmos", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Base license is missing..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_NoBaseLic() As String
            Get
                Return ResourceManager.GetString("LICERROR_NoBaseLic", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Protected project.  Console will run in demo mode..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_ProtectedProject() As String
            Get
                Return ResourceManager.GetString("LICERROR_ProtectedProject", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Galtarix Capture license required for unlimited Autoindex in Galtarix Capture..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_UnlimitedFieldClassButAutoIndexBase() As String
            Get
                Return ResourceManager.GetString("LICERROR_UnlimitedFieldClassButAutoIndexBase", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Galtarix Capture license required for unlimited Field Reader or ICR/OMR engine in Galtarix Capture..
        '</summary>
        Friend Shared ReadOnly Property LICERROR_UnlimitedFieldClassButNeitherUnlimitedFieldLicNorOldLic() As String
            Get
                Return ResourceManager.GetString("LICERROR_UnlimitedFieldClassButNeitherUnlimitedFieldLicNorOldLic", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Locators.
        '</summary>
        Friend Shared ReadOnly Property Locators() As String
            Get
                Return ResourceManager.GetString("Locators", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Error while trying to close the child batch as {0} with module ID.
        '</summary>
        Friend Shared ReadOnly Property Msg_Err_ClosingChildBatchWithModuleIDFailed() As String
            Get
                Return ResourceManager.GetString("Msg_Err_ClosingChildBatchWithModuleIDFailed", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Error while trying to close this batch as {0} with module ID: {1}.
        '</summary>
        Friend Shared ReadOnly Property Msg_Err_ClosingThisBatchWithModuleIDFailed() As String
            Get
                Return ResourceManager.GetString("Msg_Err_ClosingThisBatchWithModuleIDFailed", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The XML contained in the specified XDocument cannot be loaded. Please check the XML format..
        '</summary>
        Friend Shared ReadOnly Property Msg_Err_FailedLoadingXDocument() As String
            Get
                Return ResourceManager.GetString("Msg_Err_FailedLoadingXDocument", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to There was a problem with the {1} level of the folder structure. The batch will be rejected..
        '</summary>
        Friend Shared ReadOnly Property Msg_Err_InvalidFolderLevel() As String
            Get
                Return ResourceManager.GetString("Msg_Err_InvalidFolderLevel", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to There was a problem with the batch structure. The number of documents correspond to the number of folders, however foldering is set to NO. The batch will be rejected..
        '</summary>
        Friend Shared ReadOnly Property Msg_Err_InvalidFolderNoFoldering() As String
            Get
                Return ResourceManager.GetString("Msg_Err_InvalidFolderNoFoldering", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The batch structure is invalid for the sub module to proceed. The batch will be rejected..
        '</summary>
        Friend Shared ReadOnly Property Msg_Err_InvalidFolderStructure() As String
            Get
                Return ResourceManager.GetString("Msg_Err_InvalidFolderStructure", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Replacement {0} is invalid..
        '</summary>
        Friend Shared ReadOnly Property Msg_Err_InvalidReplacement() As String
            Get
                Return ResourceManager.GetString("Msg_Err_InvalidReplacement", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to No folder to get next batch to insert.
        '</summary>
        Friend Shared ReadOnly Property Msg_Info_FolderNotAssigned() As String
            Get
                Return ResourceManager.GetString("Msg_Info_FolderNotAssigned", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Your license for this project is no longer valid..
        '</summary>
        Friend Shared ReadOnly Property MsgProjectDateChanged() As String
            Get
                Return ResourceManager.GetString("MsgProjectDateChanged", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to No dongle.
        '</summary>
        Friend Shared ReadOnly Property NoDongle() As String
            Get
                Return ResourceManager.GetString("NoDongle", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to No project associated with the batch.
        '</summary>
        Friend Shared ReadOnly Property NoProjectAssociatedWithBatch() As String
            Get
                Return ResourceManager.GetString("NoProjectAssociatedWithBatch", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Num Fields .
        '</summary>
        Friend Shared ReadOnly Property NumFields() As String
            Get
                Return ResourceManager.GetString("NumFields", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Old LLC license is missing. LLC will not run in updated mode..
        '</summary>
        Friend Shared ReadOnly Property OldLLC() As String
            Get
                Return ResourceManager.GetString("OldLLC", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Project.
        '</summary>
        Friend Shared ReadOnly Property Project() As String
            Get
                Return ResourceManager.GetString("Project", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Invalid Replacement {0}. 
        '</summary>
        Friend Shared ReadOnly Property Rej_note_InvalidReplacement() As String
            Get
                Return ResourceManager.GetString("Rej_note_InvalidReplacement", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Table Reader license for CJK languages is missing. The Table Reader will not recognize CJK tables..
        '</summary>
        Friend Shared ReadOnly Property TDSNotLicensed() As String
            Get
                Return ResourceManager.GetString("TDSNotLicensed", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Online learning data will not be clean up once the batch processing completes.
        '</summary>
        Friend Shared ReadOnly Property Warning_DeleteUnreferencedOnlineLearningData() As String
            Get
                Return ResourceManager.GetString("Warning_DeleteUnreferencedOnlineLearningData", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Online learning data will be processed with old structure because of change in batch structure.
        '</summary>
        Friend Shared ReadOnly Property Warning_DocumentStructureChangedForOnlineLearning() As String
            Get
                Return ResourceManager.GetString("Warning_DocumentStructureChangedForOnlineLearning", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
