/*
 * Defines a handler that is given a CscXDocInfo, a target CscXFolder with its index, a source
 * CscXFolder with its index, and a ref bCancel flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Its signature matches the BeforeCreateFolderMovingDocument delegate exactly, yet the two are
    /// distinct delegate types and cannot be assigned to each other.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeMoveDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pTargetXFolder, int TargetDocIndex, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);
}
