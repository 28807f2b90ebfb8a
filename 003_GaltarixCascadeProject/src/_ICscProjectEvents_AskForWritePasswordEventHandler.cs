/*
 * Delegate with the same parameters as AskForWritePassword. The password and cancel flag return by
 * reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_AskForWritePasswordEventHandler([MarshalAs(UnmanagedType.BStr)] ref string strWritePassword, ref bool pvbCancel);
}
