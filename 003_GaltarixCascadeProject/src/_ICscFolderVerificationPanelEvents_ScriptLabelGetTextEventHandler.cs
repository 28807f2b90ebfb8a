/*
 * Delegate with the same parameters as ScriptLabelGetText. pText is by reference, so the handler's
 * assignment reaches the caller.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscFolderVerificationPanelEvents_ScriptLabelGetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] ref string pText);
}
