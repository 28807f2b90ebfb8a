/*
 * Defines a handler that is given a new CscXDocInfo with NewPageIndex, a source CscXDocInfo with
 * SrcPageIndex, and a ref bCancel flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Both object-and-index pairs share types, so swapping them compiles; only their position
    /// keeps the new pair before the source pair.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeCreateDocumentMovingPageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pNewXDocInfo, int NewPageIndex, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);
}
