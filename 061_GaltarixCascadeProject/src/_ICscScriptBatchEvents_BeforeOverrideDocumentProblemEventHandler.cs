/*
 * Defines a handler that is given a CscXDocInfo as a COM interface pointer and a ref bCancel flag
 * that carries the handler's choice back.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeOverrideDocumentProblemEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, ref bool bCancel);
}
