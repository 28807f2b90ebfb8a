/*
 * Defines a handler that is given two CscXFolder objects, first then second, followed by a ref
 * bCancel flag.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    /// <summary>
    /// Both folders share a type, so only their position tells first from second; the compiler
    /// cannot catch a swap.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeMergeFolderEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pFirstXFolder, 
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXFolder pSecondXFolder, ref bool bCancel);
}
