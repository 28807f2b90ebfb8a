/*
 * Defines a callback that receives target and source CscXDocInfo pointers with their page indexes,
 * and bCancel by reference, so the handler's value reaches the invoker.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeCopyPageEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)]CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);

	#endregion
}
