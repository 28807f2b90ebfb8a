/*
 * Defines a callback that receives a CscXDocInfo, the target and source CscXFolder pointers with
 * their document indexes, and bCancel by reference. Its parameters match the folder-creation
 * moving-document callback's.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeMoveDocumentEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pXDocInfo, [MarshalAs(UnmanagedType.Interface)]CscXFolder pTargetXFolder, int TargetDocIndex, [MarshalAs(UnmanagedType.Interface)]CscXFolder pSrcXFolder, int SrcDocIndex, ref bool bCancel);

	#endregion
}
