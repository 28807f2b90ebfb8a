/*
 * Declares a COM-imported, non-partial collection of dictionary search results whose members here
 * add an item or remove one by int index.
 */
using System;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;

namespace Galtarix.Cascade.Project
{
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[Guid("cb82e3de-1983-42cf-b99f-ec20360b4dd9")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	public class CscDictionaryResItemsClass : ICscDictionaryResItems, CscDictionaryResItems
	{
		[DispId(3)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)][In] CscDictionaryResItem pNewItem);
		/// <summary>
		/// Index goes to the COM object with no managed-side check.
		/// </summary>
		[DispId(4)]
		public virtual extern void Remove([In] int Index);
	}
}
