/*
 * Wraps one method of a dual COM interface; UpdateFromInnerZone takes no arguments, so any effect
 * it has happens inside the native object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Viewer
{
	[ComImport, TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("A8F0B952-F403-4672-A6DD-E1DC8559DA7A")]
	public partial interface IMpsSelectionZone
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(26)]
		void UpdateFromInnerZone();
	}
}
