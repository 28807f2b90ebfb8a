/*
 * Defines a callback that receives target and source CscXDocInfo pointers with their page indexes,
 * and bCancel by reference. Its parameters match the page-copy callback's.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeMovePageEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pTargetXDocInfo, int TargetPageIndex, [MarshalAs(UnmanagedType.Interface)]CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);

	#endregion
}
