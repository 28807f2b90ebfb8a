/*
 * Handler signature matching AfterRotatePage (DispId 46), which passes the document, the rotated
 * page's index and the applied rotation value.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterRotatePageEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation);
}
