/*
 * Defines a handler that is given original and new ID strings as BSTRs, then a ref SAFEARRAY of
 * BSTRs named ppMovedPages.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Only the array is ref; both IDs are input only, and because they share a type, only their
    /// position keeps original before new.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_OnSplitDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                string sIDOrig, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                string sIDNew, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] 
                ref string[] ppMovedPages);
}
