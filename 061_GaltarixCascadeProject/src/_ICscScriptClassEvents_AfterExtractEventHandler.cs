/*
 * Defines a handler that is given one CscXDocument, marshaled as a COM interface pointer, and
 * returns nothing to the caller.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptClassEvents_AfterExtractEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocument pXDoc);
}
