/*
 * Folder permissions as single bits from 1 to 64, ORed together; Denied, which is 0, grants none.
 */
namespace Galtarix.Cascade.InfoDiscovery
{
    public enum CscXFolderAccessPermissions
    {
        Denied = 0,
        AddDocument = 1,
        DeleteDocument = 2,
        MoveDocument = 4,
        AddFolder = 8,
        DeleteFolder = 16,
        MoveFolder = 32,
        ModifyPage = 64
    }
}
