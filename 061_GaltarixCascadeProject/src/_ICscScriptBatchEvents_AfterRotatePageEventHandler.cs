/*
 * Defines a handler that takes a CscXDocInfo as a COM interface pointer, an int RotatedPageIndex,
 * and a CscXDocRotationTypeEnum, which carries no MarshalAs and so travels as its underlying
 * integer.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_AfterRotatePageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, int RotatedPageIndex, 
                Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum Rotation);
}
