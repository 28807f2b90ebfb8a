/*
 * Defines a callback that receives a source CscXDocInfo and PageIndex, with sClassname (a BSTR)
 * and bCancel by reference for the handler to change.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeSplitDocumentEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pSrcXDocInfo, int PageIndex, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);

	#endregion
}
