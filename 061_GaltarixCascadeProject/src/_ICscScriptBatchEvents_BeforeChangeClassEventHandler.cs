/*
 * Defines a handler that is given a CscXDocInfo plus ref NewClassname and ref bCancel, so the
 * handler may replace the class name string or set the flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Because NewClassname is ref, it is marshaled as a BSTR in both directions.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeChangeClassEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] 
                ref string NewClassname, ref bool bCancel);
}
