/*
 * Delegate with the same parameters as OnLoad, which receives the XML node as a COM interface.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscProjectEvents_OnLoadEventHandler([MarshalAs(UnmanagedType.Interface)] CscXmlNode pXmlAppNode);
}
