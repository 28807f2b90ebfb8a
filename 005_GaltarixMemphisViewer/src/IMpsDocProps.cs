/*
 * Exposes one early-bound method, Clean, on a dual COM interface; its vtable slot follows directly
 * after those of IDispatch.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Viewer
{
	[ComImport, Guid("43D3C167-8571-580B-1202-8020EAB918BA"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public partial interface IMpsDocProps
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
		void Clean();
	}
}
