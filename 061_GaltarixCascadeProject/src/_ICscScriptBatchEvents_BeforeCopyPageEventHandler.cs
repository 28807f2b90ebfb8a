/*
 * Defines a handler that is given a target CscXDocInfo and a source CscXDocInfo, each followed by
 * a page index, then a ref bCancel flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// bCancel is the last parameter and the only ref one; every other parameter is input only.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeCopyPageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pTargetXDocInfo, int TargetPageIndex, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
}
