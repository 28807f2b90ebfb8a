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
        CscBatchCloseParent = 4
    }

    public enum CscXDocRotationTypeEnum
    {
        Csc_RT_NoRotation = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.Csc_RT_NoRotation,
        Csc_RT_Clockwise = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.Csc_RT_Clockwise,
        Csc_RT_Counterclockwise = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.Csc_RT_Counterclockwise,
        Csc_RT_Upsidedown = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.Csc_RT_Upsidedown,
        Csc_RT_Unknown = Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum.Csc_RT_Unknown
    }

    public enum CscXFolderAccessPermissions
    {
        Denied = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.Denied,
        AddDocument = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.AddDocument,
        DeleteDocument = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.DeleteDocument,
        MoveDocument = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.MoveDocument,
        AddFolder = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.AddFolder,
        DeleteFolder = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.DeleteFolder,
        MoveFolder = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.MoveFolder,
        ModifyPage = Galtarix.Cascade.XDoc.CscXFolderAccessPermissions.ModifyPage
    }

    /// <summary>Source file kinds that AddDocument and AddPage take; no caller names a member.</summary>
    public enum CscXDocSourceFileType
    {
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
}
