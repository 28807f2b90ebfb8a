/*
 * Delegate with the same parameters as AskForReadPassword. The password and cancel flag return by
 * reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_AskForReadPasswordEventHandler([MarshalAs(UnmanagedType.BStr)] ref string strReadPassword, ref bool pvbCancel);
}
