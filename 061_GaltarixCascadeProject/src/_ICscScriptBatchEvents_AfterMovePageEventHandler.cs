/*
 * Defines a handler that takes a target CscXDocInfo and page index, then a source CscXDocInfo and
 * page index, all passed by value.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// It has the same layout as the after-copy-page delegate, but C# treats the two as distinct
    /// types, so an instance of one cannot be assigned to the other.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterMovePageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pTargetXDocInfo, int TargetPageIndex, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pSrcXDocInfo, int SrcPageIndex);
}
