/*
 * Declares three callback signatures that each take a single CscXDocument as a COM interface
 * pointer and have no by-reference parameter, so a handler passes nothing back through its
 * arguments.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code
    [ComVisible(false)]
    public delegate void _ICscScriptClassEvents_BeforeExtractEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);

    [ComVisible(false)]
    public delegate void _ICscScriptClassEvents_ValidatedEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);

    [ComVisible(false)]
    public delegate void _ICscScriptClassEvents_AfterProcessEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocument pXDoc);

	#endregion
}
