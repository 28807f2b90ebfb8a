/*
 * Defines a callback that receives a source CscXDocInfo, with sClassname (a BSTR) and bCancel
 * passed by reference, so the handler's changes to them reach the invoker.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeCopyDocumentEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pSrcXDocInfo, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);

	#endregion
}
