Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class clsMailroom_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Capture.Server.Mailroom.clsMailroom_lng", GetType(clsMailroom_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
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
        
        Friend Shared ReadOnly Property AllDocumentSkipped() As String
            Get
                Return ResourceManager.GetString("AllDocumentSkipped", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Batch_Closed() As String
            Get
                Return ResourceManager.GetString("Batch Closed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Batch_Closed_with_Error() As String
            Get
                Return ResourceManager.GetString("Batch Closed with Error", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Batch_Opened() As String
            Get
                Return ResourceManager.GetString("Batch Opened", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Batch_Rejected() As String
            Get
                Return ResourceManager.GetString("Batch Rejected", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Batch_Rejected_with_Error() As String
            Get
                Return ResourceManager.GetString("Batch Rejected with Error", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Batch_Suspended() As String
            Get
                Return ResourceManager.GetString("Batch Suspended", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BatchClass() As String
            Get
                Return ResourceManager.GetString("BatchClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BatchCloseErrorMsg() As String
            Get
                Return ResourceManager.GetString("BatchCloseErrorMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BatchErrorMsg() As String
            Get
                Return ResourceManager.GetString("BatchErrorMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BatchManagerIsNothing() As String
            Get
                Return ResourceManager.GetString("BatchManagerIsNothing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BatchRejectMsg() As String
            Get
                Return ResourceManager.GetString("BatchRejectMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Binarized() As String
            Get
                Return ResourceManager.GetString("Binarized", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CheckingLicenses() As String
            Get
                Return ResourceManager.GetString("CheckingLicenses", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocProcessingError() As String
            Get
                Return ResourceManager.GetString("DocProcessingError", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocSeparationError() As String
            Get
                Return ResourceManager.GetString("DocSeparationError", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Document_Class_associated_with_class() As String
            Get
                Return ResourceManager.GetString("Document Class associated with class", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Document_classified_as() As String
            Get
                Return ResourceManager.GetString("Document classified as", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Document_extracted_successfully() As String
            Get
                Return ResourceManager.GetString("Document extracted successfully", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Document_not_classified() As String
            Get
                Return ResourceManager.GetString("Document not classified", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Copying_Project() As String
            Get
                Return ResourceManager.GetString("Error Copying Project", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_in_function() As String
            Get
                Return ResourceManager.GetString("Error in function", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_Loading_Project() As String
            Get
                Return ResourceManager.GetString("Error Loading Project", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_StartingService() As String
            Get
                Return ResourceManager.GetString("Error_StartingService", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_StartingService_AdditionalInfo() As String
            Get
                Return ResourceManager.GetString("Error_StartingService_AdditionalInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_StartingServiceFailed() As String
            Get
                Return ResourceManager.GetString("Error_StartingServiceFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Error_StoppingServiceTimeout() As String
            Get
                Return ResourceManager.GetString("Error_StoppingServiceTimeout", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorRaiseEventBatchOpen() As String
            Get
                Return ResourceManager.GetString("ErrorRaiseEventBatchOpen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Form_type_associated_with_class() As String
            Get
                Return ResourceManager.GetString("Form type associated with class", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_CheckLicensing() As String
            Get
                Return ResourceManager.GetString("Info_CheckLicensing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_KCSupportsReporting() As String
            Get
                Return ResourceManager.GetString("Info_KCSupportsReporting", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_LoginToAscentSuccessful() As String
            Get
                Return ResourceManager.GetString("Info_LoginToAscentSuccessful", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_Logout() As String
            Get
                Return ResourceManager.GetString("Info_Logout", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_ProcessingFolder() As String
            Get
                Return ResourceManager.GetString("Info_ProcessingFolder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_RestartingService() As String
            Get
                Return ResourceManager.GetString("Info_RestartingService", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_ServiceStarted() As String
            Get
                Return ResourceManager.GetString("Info_ServiceStarted", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_ServiceStopped() As String
            Get
                Return ResourceManager.GetString("Info_ServiceStopped", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Info_StartingServices() As String
            Get
                Return ResourceManager.GetString("Info_StartingServices", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property License_Over() As String
            Get
                Return ResourceManager.GetString("License Over", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicensesOK() As String
            Get
                Return ResourceManager.GetString("LicensesOK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LicenseUsed() As String
            Get
                Return ResourceManager.GetString("LicenseUsed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LoadingBatch() As String
            Get
                Return ResourceManager.GetString("LoadingBatch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LoadingProject() As String
            Get
                Return ResourceManager.GetString("LoadingProject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Log_GuidChanged() As String
            Get
                Return ResourceManager.GetString("Log_GuidChanged", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property No_active_Batch() As String
            Get
                Return ResourceManager.GetString("No active Batch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property No_License() As String
            Get
                Return ResourceManager.GetString("No License", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property No_valid_publish_folder() As String
            Get
                Return ResourceManager.GetString("No valid publish folder", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property No_Volume_License() As String
            Get
                Return ResourceManager.GetString("No Volume License", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NotClassified() As String
            Get
                Return ResourceManager.GetString("NotClassified", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Processing_Results_of_Document() As String
            Get
                Return ResourceManager.GetString("Processing Results of Document", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SchedulerNotAvailable() As String
            Get
                Return ResourceManager.GetString("SchedulerNotAvailable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SeparationDone() As String
            Get
                Return ResourceManager.GetString("SeparationDone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Service() As String
            Get
                Return ResourceManager.GetString("Service", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Skipping_Document() As String
            Get
                Return ResourceManager.GetString("Skipping Document", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StartProcessingDocuments() As String
            Get
                Return ResourceManager.GetString("StartProcessingDocuments", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StartSeparation() As String
            Get
                Return ResourceManager.GetString("StartSeparation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SwitchActiveBatchManager() As String
            Get
                Return ResourceManager.GetString("SwitchActiveBatchManager", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tryBatchOpen() As String
            Get
                Return ResourceManager.GetString("tryBatchOpen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Warning_PartialBatchRelease() As String
            Get
                Return ResourceManager.GetString("Warning_PartialBatchRelease", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property WarningVolumeLow() As String
            Get
                Return ResourceManager.GetString("WarningVolumeLow", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
