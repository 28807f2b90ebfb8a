/*
 * Delegate with the same parameters as XDocPageRotated. The handler's last write to
 * vbRotatedOnDisk returns to the caller by reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_XDocPageRotatedEventHandler(CscAutoRotation RotationBy, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum RotationType, ref bool vbRotatedOnDisk);
}
