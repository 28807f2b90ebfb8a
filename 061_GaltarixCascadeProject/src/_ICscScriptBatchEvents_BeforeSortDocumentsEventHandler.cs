/*
 * Defines a handler with a single ref string array, marshaled as a COM SAFEARRAY of BSTRs, so a
 * reassigned or reordered array returns to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeSortDocumentsEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] 
                ref string[] pDocumentSortList);
}
