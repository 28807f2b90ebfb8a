/*
 * Defines a handler that is given a target CscXDocInfo and page index, a source CscXDocInfo and
 * page index, and a ref bCancel flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// It has the same shape as the before-copy-page delegate but is a distinct type, so an
    /// instance of one cannot be used where the other is expected.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeMovePageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pTargetXDocInfo, int TargetPageIndex, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
}
