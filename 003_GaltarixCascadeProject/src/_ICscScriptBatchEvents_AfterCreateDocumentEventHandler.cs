/*
 * Handler signature matching AfterCreateDocument (DispId 22), which passes the newly created
 * document's info as a COM interface.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterCreateDocumentEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CscXDocInfo pNewXDocInfo);
}
