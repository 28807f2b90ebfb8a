/*
 * Declares a COM-imported dictionary that raises the events of _ICscDictionaryEvents, which the
 * runtime connects to .NET handlers through _ICscDictionaryEvents_Event. Its methods import and
 * unload the dictionary and run text searches that return CscDictionaryResItems. They also read
 * two data strings for a given RecordID.
 */
using System;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;

namespace Galtarix.Cascade.Project
{
	[Guid("a97889d1-4f0c-4f91-afcc-624063e2e8b5")]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	[ComSourceInterfaces("Galtarix.Cascade.Project._ICscDictionaryEvents\0\0")]
	public partial class CscDictionaryClass : ICscDictionary, CscDictionary, _ICscDictionaryEvents_Event
	{
		[DispId(10)]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType = System.Runtime.CompilerServices.MethodCodeType.Runtime)]
		public virtual extern void ImportDictionary();

		[DispId(12)]
		public virtual extern void UnloadDictionary();
		[DispId(13)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscDictionaryResItems Search([MarshalAs(UnmanagedType.BStr)][In] string QText, [In] CscQueryEvalMode QMode, int MaxResults);
		/// <summary>
		/// Both strings are ref BSTRs, so C# requires them to be assigned before the call, and the
		/// COM object may replace either one.
		/// </summary>
		[DispId(14)]
		public virtual extern void GetRecordData(int RecordID, [MarshalAs(UnmanagedType.BStr)] ref string pData1, [MarshalAs(UnmanagedType.BStr)] ref string pData2);
		/// <summary>
		/// Extends Search with bExactSearch, which is passed as a signed byte rather than a bool,
		/// and with a double MinThreshold.
		/// </summary>
		[DispId(15)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscDictionaryResItems SearchExpanded([MarshalAs(UnmanagedType.BStr)][In] string QText, [In] CscQueryEvalMode QMode, int MaxResults, sbyte bExactSearch, double MinThreshold);

		[DispId(16)]
		public virtual extern void ImportDictionary2();
		/// <summary>
		/// Unlike the other Clone methods in these files, this one takes a CscProject argument.
		/// </summary>
		[return: MarshalAs(UnmanagedType.Interface)]
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(997)]
		public virtual extern CscDictionary Clone([MarshalAs(UnmanagedType.Interface)][In] CscProject pProject);
		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(998)]
		public virtual extern void Copy([MarshalAs(UnmanagedType.Interface)][In] CscDictionary pOther);

		[TypeLibFunc(TypeLibFuncFlags.FHidden)]
		[DispId(999)]
		public virtual extern bool Equals([MarshalAs(UnmanagedType.Interface)][In] CscDictionary pOther);
	}
}
