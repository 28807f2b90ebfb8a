/*
 * COM wrapper for a country setting. Its two extern methods are forwarded by DispId: AddTax takes
 * a tax rate as a double, and DeleteTax takes an int index.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, TypeLibType((short) 2), Guid("0ADA6A32-9D71-4E04-8B59-4C284A6B193D"), ClassInterface((short) 0)]
	public partial class CscCountrySettingClass : ICscCountrySetting, CscCountrySetting
	{
		[DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddTax([In] double TaxRate);
		[DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void DeleteTax([In] int Index);
	}
}
