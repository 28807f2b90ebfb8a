/*
 * Defines a callback that receives a CscXDocInfo, RotatedPageIndex and a CscXDocRotationTypeEnum
 * value, and bCancel by reference for the handler to set.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	#region Designer generated code

    [ComVisible(false)]
	public delegate void _ICscScriptBatchEvents_BeforeRotatePageEventHandler([MarshalAs(UnmanagedType.Interface)]CscXDocInfo pXDocInfo, int RotatedPageIndex, CscXDocRotationTypeEnum Rotation, ref bool bCancel);

	#endregion
}
