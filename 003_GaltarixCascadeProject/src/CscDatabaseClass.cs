/*
 * Declares a creatable COM class, identified by the CLSID in its Guid attribute, whose methods
 * here are all extern InternalCall stubs: the runtime forwards each call to the COM object, and no
 * logic runs in C#. The calls cover a list of search and replace text pairs addressed by index,
 * field types and field count detection, importing and unloading, searches that return a
 * CscDatabaseResItems interface, and a list of hosts addressed by nIndex or nHostIndex. Events
 * raised by the COM object reach managed handlers through the interface named in
 * ComSourceInterfaces.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
	[ComImport, Guid("4A8914B5-F505-41D2-B9CE-12CAD4755E21"), ComSourceInterfaces("Galtarix.Cascade.Project._ICscDatabaseEvents\0\0"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public partial class CscDatabaseClass : ICscDatabase, CscDatabase, _ICscDatabaseEvents_Event
	{
		// Methods
		[MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
		public virtual extern void GetSubstitutionPair([In] int Index, [MarshalAs(UnmanagedType.BStr)] ref string pSearchText, [MarshalAs(UnmanagedType.BStr)] out string pReplaceText);
		/// <summary>
		/// Index picks an existing pair, and both texts go in by value as BSTRs, so nothing is
		/// written back. In GetSubstitutionPair, pSearchText is ref and so must be assigned before
		/// the call, while pReplaceText is out.
		/// </summary>
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void UpdateSubstitutionPair([In] int Index, [MarshalAs(UnmanagedType.BStr)] string SearchText, [MarshalAs(UnmanagedType.BStr)] string ReplaceText);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
		public virtual extern void RemoveSubstitutionPair(int Index);
		/// <summary>
		/// Takes no index, so the COM object decides where the new pair goes in the list.
		/// </summary>
		[DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AddSubstitutionPair([MarshalAs(UnmanagedType.BStr)] string SearchText, [MarshalAs(UnmanagedType.BStr)] string ReplaceText);
		/// <summary>
		/// The delimiter goes in as a BSTR string, and the count comes back as a plain int return
		/// value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
		public virtual extern int DetectFieldCount([MarshalAs(UnmanagedType.BStr)] string FieldDelimiter);
		/// <summary>
		/// SpecialName, the get_/set_ prefixes and the shared DispId 0x11 make this pair one
		/// indexed property, FieldType. Late-bound callers reach both through that one id, and the
		/// dispatch flags tell a read from a write.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x11)]
		public virtual extern CscDatabaseFieldType get_FieldType([In] int Index);
		[SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x11)]
		public virtual extern void set_FieldType([In] int Index, [In] CscDatabaseFieldType pVal);
		/// <summary>
		/// These methods have no PreserveSig, so a failing HRESULT from the COM object reaches the
		/// caller as an exception raised by the runtime, not as a return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x15)]
		public virtual extern void ImportDatabase([In] bool ForceUpdate);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x16)]
		public virtual extern void UnloadDatabase();
		/// <summary>
		/// QText and QField are passed by ref, so the COM object may hand different arrays back in
		/// them. Callers should not count on the arrays being unchanged after the call.
		/// </summary>
		[DispId(0x19), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern CscDatabaseResItems Search([In] ref string[] QText, [In] ref int[] QField, [In] CscQueryEvalMode QMode, int MaxResults);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x1a)]
		public virtual extern string[] GetRecordData(int RecordID);
		[DispId(0x1b), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetImportErrors([In] int MaxErrors);
		/// <summary>
		/// Search2 takes the same leading arguments as Search and adds QWeightEval; Search3 adds
		/// OptimizeForPrecision on top of that.
		/// </summary>
		[return: MarshalAs(UnmanagedType.Interface)][DispId(30), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern CscDatabaseResItems Search2([In] ref string[] QText, [In] ref int[] QField, CscQueryEvalMode QMode, CscQueryWeighEval QWeightEval, int MaxResults);
		[return: MarshalAs(UnmanagedType.Interface)][DispId(0x1f), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern CscDatabaseResItems Search3([In] ref string[] QText, [In] ref int[] QField, CscQueryEvalMode QMode, CscQueryWeighEval QWeightEval, int MaxResults, bool OptimizeForPrecision);
		/// <summary>
		/// Pairs with GetADBSDatabaseName and GetADBSDatabaseChecksum, which take the same
		/// nHostIndex.
		/// </summary>
		[DispId(0x24), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int GetADBSDatabaseCount([In] int nHostIndex);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x26)]
		public virtual extern string[] GetADBSFirstLines([In, MarshalAs(UnmanagedType.BStr)] string sDatabaseName, [In] int nNumberOfLines);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x27)]
		public virtual extern void InitFallBackCache();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x29)]
		public virtual extern bool ADBSProbeForServer();
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x21)]
		public virtual extern bool ADBSProbeForServerByIndex([In] int nHostIndex);
		[DispId(0x2a), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ADBSProbeForDB();
		/// <summary>
		/// TypeLibFunc 0x40 is the FHidden flag, which hides the method in type library browsers
		/// but still leaves it callable.
		/// </summary>
		[DispId(0x2d), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(0x40)]
		public virtual extern void ADBSDumpStats();
		[DispId(0x2e), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int GetADBSHostCount();
		/// <summary>
		/// Host entries are addressed by int position and counted by GetADBSHostCount. Each entry
		/// carries a hostname, a port, a CscRemoteFuzzyDBMode and an instance, and each of these
		/// has its own getter and setter below.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x2f)]
		public virtual extern int ADBSAddHost([In, MarshalAs(UnmanagedType.BStr)] string sHostName, [In] int nPort, [In] CscRemoteFuzzyDBMode eMode, [In, MarshalAs(UnmanagedType.BStr)] string sInstance);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x30)]
		public virtual extern void ADBSRemoveHost([In] int nIndex);
		[DispId(0x31)][return: MarshalAs(UnmanagedType.BStr)][MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern string GetADBSHostname([In] int nIndex);
		[DispId(50), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void SetADBSHostname([In] int nIndex, [In, MarshalAs(UnmanagedType.BStr)] string sHostName);
		[DispId(0x33), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern int GetADBSDatabasePort([In] int nIndex);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x34)]
		public virtual extern void SetADBSDatabasePort([In] int nIndex, [In] int nPort);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x35)]
		public virtual extern void SetScriptExecutionMode([In] CscScriptExecutionMode newVal);
		[DispId(0x36), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern CscRemoteFuzzyDBMode GetADBSDBMode([In] int nIndex);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x37)]
		public virtual extern void SetADBSDBMode([In] int nIndex, [In] CscRemoteFuzzyDBMode eMode);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x38)][return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string GetADBSInstance([In] int nIndex);
		[DispId(0x39), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void SetADBSInstance([In] int nIndex, [In, MarshalAs(UnmanagedType.BStr)] string sInstance);
		[return: MarshalAs(UnmanagedType.BStr)][DispId(0x3a), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern string GetADBSDatabaseName([In] int nHostIndex, [In] int Index);
		[DispId(0x3b)][return: MarshalAs(UnmanagedType.BStr)][MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern string GetADBSDatabaseChecksum([In] int nHostIndex, [In, MarshalAs(UnmanagedType.BStr)] string sDBName);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(60)]
		public virtual extern bool ADBSProbeForHost([In] int nHostIndex);
		[DispId(0x3d), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern bool ADBSMoveHost([In] int nHostIndex, [In] int nNewIndex);
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x3e)]
		public virtual extern void ADBSResetHosts();
	}

}
