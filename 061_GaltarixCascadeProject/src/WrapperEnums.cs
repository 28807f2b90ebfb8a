namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// Enums of the project type library that its interfaces or their callers use and that no file of the
    /// first commit declares in this namespace; the members are the ones the callers name. CscXDocRotationTypeEnum and CscXFolderAccessPermissions are the XDoc
    /// library's, declared again here as the type library imports them; CscBatchCloseMode has the values
    /// that the Stat wrapper (035) holds for it.
    /// </summary>
    public enum CscBatchCloseMode
    {
        CscBatchCloseFinal = 0,
        CscBatchCloseSuspend = 1,
        CscBatchCloseError = 2,
        CscBatchCloseChild = 3,
        CscBatchCloseParent = 4,
        // Further names that callers use.
        eBatchCloseFinal = CscBatchCloseFinal,
        eBatchCloseSuspended = CscBatchCloseSuspend,
        eBatchCloseError = CscBatchCloseError,
        eBatchCloseAsChild = CscBatchCloseChild,
        eBatchCloseAsParent = CscBatchCloseParent,
        Finish = CscBatchCloseFinal,
        Suspend = CscBatchCloseSuspend,
        Reject = CscBatchCloseError,
        cscBatchCloseModeNormal = CscBatchCloseFinal,
        CscBatchCloseNormal = CscBatchCloseFinal,
        eCscBatchClose = CscBatchCloseFinal,
        eCscBatchSuspend = CscBatchCloseSuspend,
        CscBatchCloseMode_Final = CscBatchCloseFinal,
        CscBatchCloseMode_Suspend = CscBatchCloseSuspend,
        CscBatchCloseMode_Error = CscBatchCloseError,
        CscBatchCloseMode_ChildrenClose = CscBatchCloseChild,
        CscBatchCloseMode_ParentClose = CscBatchCloseParent,
        cscBatchClose = CscBatchCloseFinal,
        cscBatchCloseSuspend = CscBatchCloseSuspend,
        cscBatchCloseReject = CscBatchCloseError,
        cscBatchCloseModeClosing = CscBatchCloseFinal,
        cscBatchCloseModeSuspending = CscBatchCloseSuspend,
        cscBatchCloseModeRejecting = CscBatchCloseError,
        BatchCloseModeFinal = CscBatchCloseFinal,
        BatchCloseModeSuspend = CscBatchCloseSuspend,
        BatchCloseModeError = CscBatchCloseError,
        BatchCloseModeChildSplit = CscBatchCloseChild,
        BatchCloseModeParentSplit = CscBatchCloseParent,
        eCscBatchRestructure = 5,
        CscBatchCloseModeValidate = 6,
        CscBatchCloseModeReExtract = 7,
        CscBatchCloseModeModified = 8,
        CscBatchCloseModeInvalid = 9,
        CscBatchCloseModeClosed = 10
    }

    /// <summary>Source file kinds that AddDocument and AddPage take; no caller names a member.</summary>
    public enum CscXDocSourceFileType
    {
        // Further names that callers use.
        cmpSFT_IMG = 1,
        cmpSFT_PDF = 2
    }

    /// <summary>Training mode of TrainDocument, with the member its caller passes.</summary>
    public enum CscSpecificTrainingMode
    {
        Exact
    }

    public enum CscAmountFormatType
    {
        LikeOS,
        Point,
        Comma,
        AmountFormatTypeLikeOS = LikeOS,
        AmountFormatTypeDot = Point,
        AmountFormatTypeComma = Comma,
        Period = Point,
        DecimalComma = Comma
    }

    public enum CscAmbiguousDateDetection
    {
        as_None,
        as_nearest,
        as_nearest_future,
        as_nearest_past
    }

    public enum CscFieldVerificationMode
    {
        cscFieldVerNone
    }

    public enum CscXDocNodeFileType
    {
        CscXDocNodeFileTypeXDC,
        CscXDocNodeSfnet
    }

    /// <summary>
    /// The date formats that a date formatter tries for ambiguous dates. The values run without a gap from
    /// as_YYYY_MM_DD to as_MMDDYY, as the formatter dialog lists them by counting through that range.
    /// </summary>
    public enum CscAmbiguousDateFormats
    {
        as_YYYY_MM_DD,
        as_YYYYMMDD,
        as_YYYY_DD_MM,
        as_YYYYDDMM,
        as_YY_MM_DD,
        as_YYMMDD,
        as_YY_DD_MM,
        as_YYDDMM,
        as_DD_MM_YYYY,
        as_DDMMYYYY,
        as_DD_MM_YY,
        as_DDMMYY,
        as_MM_DD_YYYY,
        as_MMDDYYYY,
        as_MM_DD_YY,
        as_MMDDYY
    }

    // The enums below, and the values of the ones above that the Stat wrapper (035) also lists, are the engine's
    // as 035_GaltarixCascadeStat/src/Enums.cs holds them; further names are the ones callers use.

    public enum CscAutoRotation
    {
        CscAutoRotationByOCR = 0,
        CscAutoRotationByDocumentClassifier = 1,
        CscAutoRotationBySeparation = 2,
        // Further names that callers use.
        CscAutoRotationIter = 3,
        euserInvoked = 4
    }

    public enum CscViewLearnsetManagement
    {
        CscEmpty = 0,
        CscCopy = 1,
        CscReference = 2,
        CscShared = 3
    }

    public enum CscVerificationMode
    {
        CscNotShown = -1,
        CscConfirm = 0,
        CscDoubleKeying = 1,
        CscOnlyShown = 2,
        CscDoubleKeyingBlind = 3,
        CscConfirmWithoutChange = 4,
        // Further names that callers use.
        Disabled = CscNotShown,
        Standard = CscConfirm,
        DoubleKeyingShowingValues = CscDoubleKeying,
        DoubleKeyingHiddenValues = CscOnlyShown,
        ConfirmWithoutChange = CscConfirmWithoutChange,
        CscVM_Undefined = CscNotShown,
        CscVM_Confirm = CscConfirm,
        CscVM_DoubleKeying = CscDoubleKeying,
        CscVM_ReadOnly = CscOnlyShown,
        CscVM_DoubleKeyingDontShowValues = CscDoubleKeyingBlind,
        CscVM_ConfirmWithoutChange = CscConfirmWithoutChange,
        CSC_VM_DOUBLE_KEY_WITH_RESULTS = CscDoubleKeying,
        CSC_VM_DOUBLE_KEY = CscDoubleKeyingBlind,
        CSC_VM_DOES_NOT_REQUIRE_VERIFICATION = CscNotShown,
        CscVerificationModeReadOnly = CscOnlyShown,
        CscVerificationModeDisplayOnly = CscOnlyShown,
        vmConfirm = CscConfirm,
        vmConfirmNoChanges = CscConfirmWithoutChange,
        vmDoubleKeying = CscDoubleKeying,
        vmBlindDoubleKeying = CscDoubleKeyingBlind,
        DoubleKeyingWithLTConfirmedValues = CscDoubleKeyingBlind,
        CSC_VM_CONFIRM_FROM_IMAGE = CscConfirmWithoutChange,
        CSC_VM_CONFIRM_FROM_RESULT = CscConfirm,
        CSC_VM_DICTIONARY_LOOKUP = CscOnlyShown,
        CscVerificationModeInvalidOrEmptyFields = 9,
        // Further names that callers use.
        vmNone = CscNotShown
    }

    public enum CscInitializationState
    {
        CscUninitialized = 0,
        CscSuccess = 1,
        CscFaulted = 2,
        CscDisabled = 3,
        // Further names that callers use.
        CscNotInitialized = CscUninitialized,
        CscInitOK = CscSuccess,
        ciInititalized = CscSuccess,
        CscInitNotOK = CscFaulted,
        ciInitializationError = CscFaulted
    }

    public enum CscADSClassificationMode
    {
        CscADSClsModeKeepResult = 0,
        CscADSClsModeDoSubTreeCls = 1,
        CscADSClsModeRerunCls = 2,
        // Further names that callers use.
        CSC_ADS_ClassificationMode_1 = CscADSClsModeKeepResult,
        CSC_ADS_ClassificationMode_2 = CscADSClsModeDoSubTreeCls,
        CSC_ADS_ClassificationMode_3 = CscADSClsModeRerunCls
    }

    public enum CscCareVersion
    {
        eCARE_1 = 1,
        eCARE_2 = 2,
        // Further names that callers use.
        cscDBVersionKeepNewerVersion = 3,
        cscDBVersionKeepOldestVersion = 4
    }

    public enum CscFolderFieldsValidationSeparatorStyle
    {
        None = 0,
        HorizontalBar = 1,
        Background = 2,
        // Further names that callers use.
        Galtarix_Mailroom_None = None,
        Galtarix_Mailroom_HorizontalBar = HorizontalBar,
        Galtarix_Mailroom_Background = Background,
        CscFFVSeparatorStyleNone = None,
        // Further names that callers use.
        CscFFVSeparatorStyleGradient = Background,
        CscFFVSeparatorStyleSingle = HorizontalBar
    }

    public enum CscAutoNavMode
    {
        Legacy = 0,
        Default = 1,
        // Further names that callers use.
        CscAutoNavModeProject = 2,
        CscAutoNavModeKeyingMode = 3
    }

    public enum CscGlobalColumnIDs
    {
        CscGCIDPosition = 0,
        CscGCIDQuantity = 1,
        CscGCIDDescription = 2,
        CscGCIDUnitPrice = 3,
        CscGCIDTotalPrice = 4,
        CscGCIDDiscount = 5,
        CscGCIDUnitMeasure = 6,
        CscGCIDArticleCode = 7,
        CscGCIDSupplierArticleCode = 8,
        CscGCIDOrderNumber = 9,
        CscGCIDDeliveryNoteNumber = 10,
        CscGCIDTax = 11,
        CscGCIDPOItemNumber = 10000,
        CscGCIDTaxAmount = 15000,
        CscGCIDDiscountAmount = 15001,
        CscGCIDMatchRemark = 16000,
        // Further names that callers use.
        Global_Number = CscGCIDPosition,
        Global_Quantity = CscGCIDQuantity,
        Global_ProductCode = CscGCIDArticleCode,
        Global_UnitPrice = CscGCIDUnitPrice,
        Global_Total = CscGCIDTotalPrice,
        Global_UnitMeasure = CscGCIDUnitMeasure,
        Global_Discount = CscGCIDDiscount,
        Global_Description = CscGCIDDescription,
        Global_Tax = CscGCIDTax,
        Global_ServiceYear = 16001,
        Global_ServicePlan = 16002,
        Global_Currency = 16003,
        Global_Amount = 16004,
        Global_GrossAmount = 16005,
        Global_NetAmount = 16006,
        Global_NoMatch = 16007
    }

    public enum CscContentTrainingType
    {
        CscContentTrainingFirstPage = 0,
        CscContentTrainingAllPages = 1,
        // Further names that callers use.
        AllPages = CscContentTrainingAllPages
    }

    public enum CscAssociativeSearchDatabaseImportType
    {
        CscImportTypeFileBased = 0,
        CscImportTypeOdbc = 1,
        // Further names that callers use.
        CscAssociativeSearchDatabaseImportFromConnection = CscImportTypeOdbc
    }

    /// <summary>
    /// The script execution instance that a project runs in (its ScriptExecutionInstance): the first step is 1.
    /// </summary>
    public enum ScriptExecutionInstance
    {
        Step1 = 1
    }
}
