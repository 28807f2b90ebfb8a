/*
 * Declares managed views of several dispatch-only COM event interfaces, plus one delegate per
 * interface method with the same parameter list. Each interface is bound to its COM counterpart by
 * its Guid, and each method by its DispId. On an IDispatch call the member is picked by that ID,
 * not by its name or position, and the arguments are converted according to the MarshalAs
 * attributes. Parameters passed by ref carry a value that the implementation writes back to the
 * caller. The delegates are hidden from COM and restate the interface signatures for managed code
 * only.
 */
namespace Galtarix.Cascade.Project
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dispatch-only interface identified by the Guid below. Editing a DispId or the Guid changes
    /// which COM member a call reaches, so both must stay equal to the values on the COM side.
    /// </summary>
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("17A4D87F-4488-41B2-8C7C-2F0BA720703C")]
    public interface _ICscFolderVerificationPanelEvents
    {
        /// <summary>
        /// FolderClassName is an in/out BSTR: whatever string the implementation assigns is
        /// marshaled back to the caller when the call returns.
        /// </summary>
        [DispId(1)]
        void ScriptPanelGetFolderClassName([MarshalAs(UnmanagedType.BStr)] ref string FolderClassName);
        
        /// <summary>
        /// Name is input only, while pText is the output slot that the caller reads back after the
        /// call.
        /// </summary>
        [DispId(2)]
        void ScriptLabelGetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
        
        /// <summary>
        /// Unlike the get variant above, both strings here are passed by value, so nothing flows
        /// back to the caller.
        /// </summary>
        [DispId(3)]
        void ScriptLabelSetText([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
        
        /// <summary>
        /// The ref parameter is the only way a class name reaches the caller, because the method
        /// returns void.
        /// </summary>
        [DispId(4)]
        void ScriptFormGetClassName([MarshalAs(UnmanagedType.BStr)] ref string ClassName);
    }
    
    /// <summary>
    /// Mirrors ScriptFormGetClassName parameter for parameter. ComVisible(false) keeps this
    /// delegate out of what COM can see.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscFolderVerificationPanelEvents_ScriptFormGetClassNameEventHandler([MarshalAs(UnmanagedType.BStr)] ref string ClassName);
    
    [ComVisible(false)]
    public delegate void _ICscFolderVerificationPanelEvents_ScriptLabelGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);    
    
    [ComVisible(false)]
    public delegate void _ICscFolderVerificationPanelEvents_ScriptLabelSetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
    
    [ComVisible(false)]
    public delegate void _ICscFolderVerificationPanelEvents_ScriptPanelGetFolderClassNameEventHandler([MarshalAs(UnmanagedType.BStr)] ref string FolderClassName);

    /// <summary>
    /// Dispatch interface with a single member at ID 1, whose only argument is a property name
    /// passed in as a BSTR.
    /// </summary>
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("2EE65112-5E04-4776-AC98-691969CCDB18")]
    public interface _ICscLocatorDefEvents
    {
        [DispId(1)]
        void OnPropertyChanged([MarshalAs(UnmanagedType.BStr)] string PropertyName);
    }
    
    /// <summary>
    /// Same shape as OnPropertyChanged above: one input string and no return value.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscLocatorDefEvents_OnPropertyChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string PropertyName);

    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("B1944219-8884-4965-8E55-FA63768F079F")]
    public interface _ICscMultiFieldScriptValidationEvents
    {
        /// <summary>
        /// The two interface-typed arguments arrive as COM interface pointers. ErrDescription and
        /// ValidField are both ref, so one call can hand back both a verdict and a message.
        /// </summary>
        [DispId(1)]
        void Validate([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
        
        /// <summary>
        /// Identical to Validate except that the second argument is a folder interface rather than
        /// a document interface.
        /// </summary>
        [DispId(2)]
        void ValidateFolderFields([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);
    }
    
    /// <summary>
    /// Delegate counterpart of Validate. Its ref parameters keep the same write-back behavior for
    /// managed callers.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscMultiFieldScriptValidationEvents_ValidateEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);    
    
    [ComVisible(false)]
    public delegate void _ICscMultiFieldScriptValidationEvents_ValidateFolderFieldsEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems ValItems, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] ref string ErrDescription, ref bool ValidField);    

    /// <summary>
    /// The attribute order differs from the interfaces above, which has no effect. The members use
    /// IDs 1, 2 and 10 through 0x1b (27), so IDs 3 to 9 are unassigned in this interface.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("CB69F48B-BB0A-4F98-BC2B-C8900D0F0E50")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscProjectEvents
    {
        [DispId(1)]
        void OnSave([MarshalAs(UnmanagedType.Interface)] CscXmlNode pXmlAppNode);
        
        [DispId(2)]
        void OnLoad([MarshalAs(UnmanagedType.Interface)] CscXmlNode pXmlAppNode);
        
        /// <summary>
        /// DocCount and MaxCount are passed by value. bCancel is ref, so a value set during the
        /// call is returned to the caller.
        /// </summary>
        [DispId(10)]
        void TrainingDocument(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
        
        [DispId(11)]
        void TrainingStarted();
        [DispId(12)]
        void TrainingDone();
        
        /// <summary>
        /// Same parameter shape as TrainingDocument, including the ref cancel flag, but at its own
        /// ID 13.
        /// </summary>
        [DispId(13)]
        void ClassifyingDocument(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
        
        [DispId(14)]
        void ClassifyingStarted();
        [DispId(15)]
        void ClassifyingDone();
        /// <summary>
        /// 0x10 is decimal 16, directly after ClassifyingDone at 15. From here the IDs continue one
        /// by one up to 0x1b.
        /// </summary>
        [DispId(0x10)]
        void DoEvents();
        [DispId(0x11)]
        void ShowScriptWindow();
        [DispId(0x12)]
        void ScriptWindowClosed();
        /// <summary>
        /// The document arrives as an interface pointer and PageNr as a plain int. Nothing is
        /// returned to the caller.
        /// </summary>
        [DispId(0x13)]
        void PerformOCROnDemand([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr);
        
        /// <summary>
        /// Both enum arguments pass by value as their underlying integers. vbRotatedOnDisk is ref
        /// and is the only value that flows back to the caller.
        /// </summary>
        [DispId(0x14)]
        void XDocPageRotated(CscAutoRotation RotationBy, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum RotationType, ref bool vbRotatedOnDisk);        

        /// <summary>
        /// The password string and the cancel flag are both ref, so the implementation can supply a
        /// password, request cancellation, or do both.
        /// </summary>
        [DispId(0x15)]
        void AskForWritePassword([MarshalAs(UnmanagedType.BStr)] ref string strWritePassword, ref bool pvbCancel);
        [DispId(0x16)]
        void AskForReadPassword([MarshalAs(UnmanagedType.BStr)] ref string strReadPassword, ref bool pvbCancel);
        
        /// <summary>
        /// Shares its name with the member in the locator interface, but sits at ID 0x17 here. Each
        /// interface resolves IDs on its own.
        /// </summary>
        [DispId(0x17)]
        void OnPropertyChanged([MarshalAs(UnmanagedType.BStr)] string strPropertyName);
        
        /// <summary>
        /// All three strings are input only, and nothing is handed back to the caller.
        /// </summary>
        [DispId(0x18)]
        void OnCollectionChanged([MarshalAs(UnmanagedType.BStr)] string strColName, [MarshalAs(UnmanagedType.BStr)] string strAction, [MarshalAs(UnmanagedType.BStr)] string strElementName);
        
        [DispId(0x19)]
        void DictionaryAutoUpdated([MarshalAs(UnmanagedType.BStr)] string strDictionaryName);
        
        [DispId(0x1a)]
        void DatabaseAutoUpdated([MarshalAs(UnmanagedType.BStr)] string strDatabaseName);
        
        /// <summary>
        /// newValue is a plain bool passed by value. It is marshaled without a MarshalAs attribute,
        /// unlike the string beside it.
        /// </summary>
        [DispId(0x1b)]
        void ShowInKeyingModulesChanged([MarshalAs(UnmanagedType.BStr)] string stClassName, bool newValue);        
    }

    /// <summary>
    /// The ref modifiers match the interface method, so a managed handler can also return a
    /// password and a cancel flag.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_AskForReadPasswordEventHandler([MarshalAs(UnmanagedType.BStr)] ref string strReadPassword, ref bool pvbCancel);    
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_AskForWritePasswordEventHandler([MarshalAs(UnmanagedType.BStr)] ref string strWritePassword, ref bool pvbCancel);    
    
    /// <summary>
    /// Keeps the ref bCancel from ClassifyingDocument, so a managed handler can pass a cancel
    /// request back.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_ClassifyingDocumentEventHandler(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_ClassifyingDoneEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_ClassifyingStartedEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_DatabaseAutoUpdatedEventHandler([MarshalAs(UnmanagedType.BStr)] string strDatabaseName);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_DictionaryAutoUpdatedEventHandler([MarshalAs(UnmanagedType.BStr)] string strDictionaryName);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_DoEventsEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_OnCollectionChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string strColName, [MarshalAs(UnmanagedType.BStr)] string strAction, [MarshalAs(UnmanagedType.BStr)] string strElementName);    
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_OnLoadEventHandler([MarshalAs(UnmanagedType.Interface)] CscXmlNode pXmlAppNode);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_OnPropertyChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string strPropertyName);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_OnSaveEventHandler([MarshalAs(UnmanagedType.Interface)] CscXmlNode pXmlAppNode);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_PerformOCROnDemandEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_ScriptWindowClosedEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_ShowInKeyingModulesChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string stClassName, bool newValue);    
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_ShowScriptWindowEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_TrainingDocumentEventHandler(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_TrainingDoneEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_TrainingStartedEventHandler();
    
    /// <summary>
    /// Restates XDocPageRotated, including both enum types and the ref rotated-on-disk flag.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_XDocPageRotatedEventHandler(CscAutoRotation RotationBy, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum RotationType, ref bool vbRotatedOnDisk);    

    /// <summary>
    /// Every member of this interface carries FHidden, which marks it as hidden in the type library
    /// for tools that honor the flag. Dispatch calls by ID are unaffected.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("9D239C4F-154E-42AB-BA36-87614A32220B")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscProjectLicensingEvents
    {
        /// <summary>
        /// Takes one int count by value and returns nothing to the caller.
        /// </summary>
        [DispId(1)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void OCRLicenseVolumeWarning(int RemainingOCRVolume);
        
        [DispId(2)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void ClassificationLicenseVolumeWarning(int RemainingClsVolume);
        
        [DispId(3)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void ExtractionLicenseVolumeWarning(int RemainingExtrVolume);
        
        /// <summary>
        /// Unlike the three single-count warnings before it, this one takes a VolumeID alongside
        /// the remaining count.
        /// </summary>
        [DispId(4)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void LicenseVolumeWarning(int VolumeID, int RemainingExtrVolume);
        
        /// <summary>
        /// Takes no arguments; only the call at ID 5 itself reaches the implementation.
        /// </summary>
        [DispId(5)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void FallbackToBackupServer();
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void BackToPrimaryServer();
    }
    
    /// <summary>
    /// The licensing delegates below mirror the interface above, one delegate per member.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscProjectLicensingEvents_BackToPrimaryServerEventHandler();
    
    [ComVisible(false)]
    public delegate void _ICscProjectLicensingEvents_ClassificationLicenseVolumeWarningEventHandler(int RemainingClsVolume);
    
    [ComVisible(false)]
    public delegate void _ICscProjectLicensingEvents_ExtractionLicenseVolumeWarningEventHandler(int RemainingExtrVolume);
    
    [ComVisible(false)]
    public delegate void _ICscProjectLicensingEvents_FallbackToBackupServerEventHandler();
    
    /// <summary>
    /// The only licensing delegate with two parameters, matching LicenseVolumeWarning.
    /// </summary>
    [ComVisible(false)]
    public delegate void _ICscProjectLicensingEvents_LicenseVolumeWarningEventHandler(int VolumeID, int RemainingExtrVolume);
    
    [ComVisible(false)]
    public delegate void _ICscProjectLicensingEvents_OCRLicenseVolumeWarningEventHandler(int RemainingOCRVolume);
}
