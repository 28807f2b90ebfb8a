/*
 * Defines a handler that is given the removed ID BSTR, an int lExternalIdRemoved, the remaining ID
 * BSTR, and a ref SAFEARRAY of BSTRs.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// The int sits between the two string IDs, so handlers must bind the parameters by position;
    /// only ppMovedPages flows back to the caller.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_OnMergeDocumentEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                string sIDRemoved, int lExternalIdRemoved, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                string sIDRemaining, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] 
                ref string[] ppMovedPages);
}
