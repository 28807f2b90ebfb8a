/*
 * Delegate with the same parameters as ScriptPanelGetFolderClassName. The by-reference string
 * returns the handler's value.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscFolderVerificationPanelEvents_ScriptPanelGetFolderClassNameEventHandler([MarshalAs(UnmanagedType.BStr)] ref string FolderClassName);
}
