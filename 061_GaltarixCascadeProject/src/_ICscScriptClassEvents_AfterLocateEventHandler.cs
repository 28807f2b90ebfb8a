/*
 * Defines a handler that is given a CscXDocument as a COM interface pointer and a by-value
 * LocatorName BSTR, matching the AfterLocate parameters of _ICscScriptClassEvents.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptClassEvents_AfterLocateEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocument pXDoc, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                string LocatorName);
}
