/*
 * Defines a handler that is given a CscXFolder, a target parent folder with its index, a source
 * parent folder with its index, and a ref bCancel flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Every folder is a COM interface pointer; the target and source pairs share types, so only
    /// their position separates them, and only bCancel flows back.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeMoveFolderEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pXFolder, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pTargetParentXFolder, int TargetFolderIndex, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pSrcParentXFolder, int SrcFolderIndex, 
                ref bool bCancel);
}
