/*
 * Defines a callback that receives a source CscXFolder and DocumentIndex, and bCancel by reference
 * for the handler to set.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeSplitFolderEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pSrcXFolder, int DocumentIndex, ref bool bCancel);

	#endregion
}
