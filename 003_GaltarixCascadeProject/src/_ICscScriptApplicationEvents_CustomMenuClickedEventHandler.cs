/*
 * Delegate with the same parameters as CustomMenuClicked. bDocSelected is input only, while
 * bMustRefreshUI returns to the caller by reference.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscScriptApplicationEvents_CustomMenuClickedEventHandler([MarshalAs(UnmanagedType.BStr)] string MenuName, [MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, int DocIndex, int PageIndex, bool bDocSelected, ref bool bMustRefreshUI);
}
