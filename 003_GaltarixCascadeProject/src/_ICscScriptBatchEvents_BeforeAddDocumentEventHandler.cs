/*
 * Handler signature matching BeforeAddDocument (DispId 27); no document info is passed, and
 * sClassname and bCancel are by reference.
 */
namespace Galtarix.Cascade.Project {
    
    
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeAddDocumentEventHandler([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string sClassname, int TotalPageCount, ref bool bCancel);
}
