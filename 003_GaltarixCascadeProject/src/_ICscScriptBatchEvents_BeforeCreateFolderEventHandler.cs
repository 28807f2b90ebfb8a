/*
 * Defines a callback that receives a new CscXFolder and TotalDocumentCount, and bCancel by
 * reference for the handler to set.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeCreateFolderEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pNewXFolder, int TotalDocumentCount, ref bool bCancel);

	#endregion
}
