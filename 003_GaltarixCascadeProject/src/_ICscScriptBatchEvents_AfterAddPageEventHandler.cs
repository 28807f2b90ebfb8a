/*
 * Handler signature matching AfterAddPage (DispId 26), which passes the document's info as a COM
 * interface along with the page's index.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterAddPageEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pXDocInfo, int PageIndex);
}
