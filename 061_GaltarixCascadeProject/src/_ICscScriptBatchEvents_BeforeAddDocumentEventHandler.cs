/*
 * Defines a handler whose sClassname and bCancel are ref, so whatever the handler assigns to them
 * is returned to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeAddDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                ref string sClassname, int TotalPageCount, ref bool bCancel);
}
