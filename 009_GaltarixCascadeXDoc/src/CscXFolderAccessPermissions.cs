namespace Galtarix.Cascade.XDoc
{
    /// <summary>
    /// Folder access flags of the XDoc type library, as the Forms and InfoDiscovery wrappers hold them;
    /// the None / AllowAll / Full names are the ones callers pass to SetFolderAccessPermission.
    /// </summary>
    public enum CscXFolderAccessPermissions
    {
        Denied = 0,
        AddDocument = 1,
        DeleteDocument = 2,
        MoveDocument = 4,
        AddFolder = 8,
        DeleteFolder = 16,
        MoveFolder = 32,
        ModifyPage = 64,
        cscXFolderAccessNone = Denied,
        FAP_NoAccess = Denied,
        XferAccess_None = Denied,
        CscXFolderAccessAllowAll = AddDocument | DeleteDocument | MoveDocument | AddFolder | DeleteFolder | MoveFolder | ModifyPage,
        XferAccess_Full = CscXFolderAccessAllowAll
    }
}
