/*
 * Declares the early-bound interface to a native zone collection, whose calls reach the object
 * through vtable slots in declaration order. Both Append variants return the new entry as an
 * MpsSelectionZone that can be called further. Member order must stay intact, because early-bound
 * calls find methods by slot rather than by name or DispId.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Viewer
{
	[ComImport, Guid("99A287B5-400B-46A1-861B-DD96D326788B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
	public partial interface IMpsSelectionZones
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(3)]
		void Clear();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(4)]
		void Remove([In] int Index);
		/// <summary>
		/// Optional with DefaultParameterValue lets C# callers leave out Text, in which case the
		/// declared default is passed.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		MpsSelectionZone Append([In] int Left, [In] int Top, [In] int Width, [In] int Height, [In, MarshalAs(UnmanagedType.BStr), Optional, DefaultParameterValue("")] string Text);
		/// <summary>
		/// Callers that leave out DeselectPreviousZone get true; in a COM interop signature the
		/// bool is marshalled as a VARIANT_BOOL.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
		void SelectZone([In] int Index, [Optional, DefaultParameterValue(true)] bool DeselectPreviousZone);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(13)]
		void DeselectAllZones();
		/// <summary>
		/// Indexed getter with the same shape as get_SelectedIndex on the annotations interface:
		/// SelIndex goes in and the int is the return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(15), SpecialName]
		int get_SelectedZonesIndex([In] int SelIndex);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(16)]
		void LockAllZones();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(17)]
		void UnlockAllZones();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(20)]
		void DeleteSelectedZones();
		/// <summary>
		/// Takes four corner points instead of a rectangle, plus a draw mode enum passed by value.
		/// Text has no default here, so every caller must supply it.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(21)]
		[return: MarshalAs(UnmanagedType.Interface)]
		MpsSelectionZone Append2([In] int P1X, [In] int P1Y, [In] int P2X, [In] int P2Y, [In] int P3X, [In] int P3Y, [In] int P4X, [In] int P4Y, [In] MpsZoneDrawMode ZoneDrawMode, [In, MarshalAs(UnmanagedType.BStr)] string Text);
	}
}
