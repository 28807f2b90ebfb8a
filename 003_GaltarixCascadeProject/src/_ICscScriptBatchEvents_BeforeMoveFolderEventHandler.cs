/*
 * Defines a callback that receives pXFolder, its target and source parent CscXFolder pointers with
 * their folder indexes, and bCancel by reference for the handler to set.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeMoveFolderEventHandler([MarshalAs(UnmanagedType.Interface)]CscXFolder pXFolder, [MarshalAs(UnmanagedType.Interface)]CscXFolder pTargetParentXFolder, int TargetFolderIndex, [MarshalAs(UnmanagedType.Interface)]CscXFolder pSrcParentXFolder, int SrcFolderIndex, ref bool bCancel);

	#endregion
}
