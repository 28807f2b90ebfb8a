namespace Galtarix.Cascade.XDoc
{
    /// <summary>
    /// Folder initialisation flags, with the member that callers test InitMode against.
    /// </summary>
    [System.Flags]
    public enum CscXFolderInitMode
    {
        eclXFolderInitProcessText = 1
    }
}
