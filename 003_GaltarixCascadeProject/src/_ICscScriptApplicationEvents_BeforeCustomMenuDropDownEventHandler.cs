/*
 * Delegate with the same parameters as BeforeCustomMenuDropDown. The menu name, folder and indexes
 * come in, and bDisableMenuItem goes back by reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscScriptApplicationEvents_BeforeCustomMenuDropDownEventHandler([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, ref bool bDisableMenuItem);
}
