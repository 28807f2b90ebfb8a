/*
 * Handler signature matching AfterDeletePage (DispId 10), which passes the document as a COM
 * interface and the deleted page's index.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterDeletePageEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int DeletedPageIndex);
}
