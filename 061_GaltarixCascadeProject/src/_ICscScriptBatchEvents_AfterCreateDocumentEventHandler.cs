/*
 * Defines a handler that receives one CscXDocInfo, pNewXDocInfo, as a COM interface pointer; it
 * has no return value and no outputs.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterCreateDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pNewXDocInfo);
}
