/*
 * Defines a callback that receives a new CscXDocInfo and TotalPageCount, with sClassname (a BSTR)
 * and bCancel by reference for the handler to change.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeCreateDocumentEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pNewXDocInfo, int TotalPageCount, [MarshalAs(UnmanagedType.BStr)] ref string sClassname, ref bool bCancel);

	#endregion
}
