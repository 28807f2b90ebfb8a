/*
 * Defines a callback that receives the new and source CscXDocInfo pointers with NewPageIndex and
 * SrcPageIndex, and bCancel by reference for the handler to set.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeCreateDocumentMovingPageEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pNewXDocInfo, int NewPageIndex, [MarshalAs(UnmanagedType.Interface)]CscXDocInfo pSrcXDocInfo, int SrcPageIndex, ref bool bCancel);

	#endregion
}
