/*
 * Defines a handler that is given a CscXDocInfo, a page index, a CscXDocRotationTypeEnum value and
 * a ref bCancel flag; only bCancel flows back.
 */
#pragma warning disable 108, 114
namespace Galtarix.Cascade.Project {
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _ICscScriptBatchEvents_BeforeRotatePageEventHandler(
                [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] 
                Galtarix.Cascade.XDoc.CscXDocInfo pXDocInfo, int RotatedPageIndex, 
                Galtarix.Cascade.XDoc.CscXDocRotationTypeEnum Rotation, ref bool bCancel);
}
