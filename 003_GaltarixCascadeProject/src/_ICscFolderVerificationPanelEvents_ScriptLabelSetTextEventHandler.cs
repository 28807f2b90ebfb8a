/*
 * Delegate with the same parameters as ScriptLabelSetText. Both strings are input BSTRs and
 * nothing is passed back.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComVisible(false)]
    public delegate void _ICscFolderVerificationPanelEvents_ScriptLabelSetTextEventHandler([MarshalAs(UnmanagedType.BStr)] string Name, [MarshalAs(UnmanagedType.BStr)] string Text);
}
