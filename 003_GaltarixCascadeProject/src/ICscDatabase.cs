/*
 * Declares the managed view of a COM database object so .NET code can call it through a runtime
 * callable wrapper. Every method is InternalCall with a Runtime code type, so the CLR supplies no
 * body and forwards each call to the COM object. The members cover substitution pairs addressed by
 * Index, field detection and per-field types, import and unload, three search variants, and a list
 * of ADBS hosts addressed by host index. Declaration order fixes the vtable slot each call uses,
 * and DispId fixes the id used by late-bound callers, so neither may be reordered, inserted or
 * removed.
 */
namespace Galtarix.Cascade.Project
{
	using System;
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	
	[ComImport]
	[Guid("C36CAE05-EABC-40C3-B034-A9F636ED8F86")]
	[TypeLibType(((short)(4288)))]
	public partial interface ICscDatabase
	{
	
		/// <summary>
		/// pSearchText is passed by reference as a BSTR, so the server can read the caller's value
		/// and replace it on return. pReplaceText is an out BSTR, so it is only written by the
		/// server.
		/// </summary>
		[DispId(8)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void GetSubstitutionPair([In()] int Index, [MarshalAs(UnmanagedType.BStr)] ref string pSearchText, [MarshalAs(UnmanagedType.BStr)] out string pReplaceText);

		/// <summary>
		/// Update and Remove select an existing pair by Index, while AddSubstitutionPair takes no
		/// index and leaves the choice of position to the server.
		/// </summary>
		[DispId(9)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void UpdateSubstitutionPair([In()] int Index, [MarshalAs(UnmanagedType.BStr)] string SearchText, [MarshalAs(UnmanagedType.BStr)] string ReplaceText);

		[DispId(10)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void RemoveSubstitutionPair(int Index);

		[DispId(11)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void AddSubstitutionPair([MarshalAs(UnmanagedType.BStr)] string SearchText, [MarshalAs(UnmanagedType.BStr)] string ReplaceText);

		/// <summary>
		/// The delimiter crosses as a BSTR, and the count comes back as a plain int return value
		/// rather than through an out parameter.
		/// </summary>
		[DispId(12)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		int DetectFieldCount([MarshalAs(UnmanagedType.BStr)] string FieldDelimiter);

		/// <summary>
		/// get_FieldType and set_FieldType share DispId 17 and are marked SpecialName, which makes
		/// them the getter and setter of one indexed property. Both take the same Index, so callers
		/// address a field with the same value for reading and writing.
		/// </summary>
		[DispId(17)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		CscDatabaseFieldType get_FieldType([In()] int Index);

		[DispId(17)]
		[SpecialName]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void set_FieldType([In()] int Index, [In()] CscDatabaseFieldType pVal);

		/// <summary>
		/// ForceUpdate follows the default COM marshalling for bool, so it crosses as a
		/// VARIANT_BOOL.
		/// </summary>
		[DispId(21)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void ImportDatabase([In()] bool ForceUpdate);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void UnloadDatabase();

		/// <summary>
		/// QText and QField cross as arrays passed by reference, and MaxResults is passed alongside
		/// them. The matches come back as a CscDatabaseResItems interface pointer, and Search2 and
		/// Search3 return the same type.
		/// </summary>
		[DispId(25)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscDatabaseResItems Search([In()] ref string[] QText, [In()] ref int[] QField, [In()] CscQueryEvalMode QMode, int MaxResults);

		/// <summary>
		/// The record comes back as a string array built by the runtime's default array
		/// marshalling, with no MarshalAs override.
		/// </summary>
		[DispId(26)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		string[] GetRecordData(int RecordID);

		/// <summary>
		/// The errors come back as one BSTR rather than an array, however many MaxErrors allows.
		/// </summary>
		[DispId(27)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetImportErrors([In()] int MaxErrors);

		/// <summary>
		/// Takes the same arguments as Search plus QWeightEval. QMode carries no In attribute here,
		/// which changes nothing because by-value parameters are already In.
		/// </summary>
		[DispId(30)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscDatabaseResItems Search2([In()] ref string[] QText, [In()] ref int[] QField, CscQueryEvalMode QMode, CscQueryWeighEval QWeightEval, int MaxResults);

		/// <summary>
		/// Extends Search2 with OptimizeForPrecision. The three search methods have separate
		/// DispIds 25, 30 and 31, so each one is a distinct call on the server.
		/// </summary>
		[DispId(31)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Interface)]
		CscDatabaseResItems Search3([In()] ref string[] QText, [In()] ref int[] QField, CscQueryEvalMode QMode, CscQueryWeighEval QWeightEval, int MaxResults, bool OptimizeForPrecision);

		/// <summary>
		/// Takes a host index and returns an int. GetADBSDatabaseName and GetADBSDatabaseChecksum
		/// take the same nHostIndex to reach that host's databases.
		/// </summary>
		[DispId(36)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		int GetADBSDatabaseCount([In()] int nHostIndex);

		[DispId(38)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		string[] GetADBSFirstLines([MarshalAs(UnmanagedType.BStr)] [In()] string sDatabaseName, [In()] int nNumberOfLines);

		[DispId(39)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void InitFallBackCache();

		[DispId(41)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ADBSProbeForServer();

		/// <summary>
		/// DispId 33 sits between 41 and 42 in declaration order. Late-bound calls use the DispId
		/// and vtable calls use the position, so both must stay as they are.
		/// </summary>
		[DispId(33)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ADBSProbeForServerByIndex([In()] int nHostIndex);

		[DispId(42)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ADBSProbeForDB();

		/// <summary>
		/// TypeLibFunc flag 64 is FHidden, which hides this member from type-library browsers. It
		/// can still be called.
		/// </summary>
		[DispId(45)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[TypeLibFunc(((short)(64)))]
		void ADBSDumpStats();

		[DispId(46)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		int GetADBSHostCount();

		/// <summary>
		/// Returns an int for the host just added. The other ADBS host methods select a host by an
		/// nIndex or nHostIndex.
		/// </summary>
		[DispId(47)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		int ADBSAddHost([MarshalAs(UnmanagedType.BStr)] [In()] string sHostName, [In()] int nPort, [In()] CscRemoteFuzzyDBMode eMode, [MarshalAs(UnmanagedType.BStr)] [In()] string sInstance);

		[DispId(48)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void ADBSRemoveHost([In()] int nIndex);

		[DispId(49)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetADBSHostname([In()] int nIndex);

		[DispId(50)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void SetADBSHostname([In()] int nIndex, [MarshalAs(UnmanagedType.BStr)] [In()] string sHostName);

		[DispId(51)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		int GetADBSDatabasePort([In()] int nIndex);

		[DispId(52)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void SetADBSDatabasePort([In()] int nIndex, [In()] int nPort);

		[DispId(53)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void SetScriptExecutionMode([In()] CscScriptExecutionMode newVal);

		[DispId(54)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		CscRemoteFuzzyDBMode GetADBSDBMode([In()] int nIndex);

		[DispId(55)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void SetADBSDBMode([In()] int nIndex, [In()] CscRemoteFuzzyDBMode eMode);

		[DispId(56)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetADBSInstance([In()] int nIndex);

		[DispId(57)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void SetADBSInstance([In()] int nIndex, [MarshalAs(UnmanagedType.BStr)] [In()] string sInstance);

		[DispId(58)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetADBSDatabaseName([In()] int nHostIndex, [In()] int Index);

		[DispId(59)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string GetADBSDatabaseChecksum([In()] int nHostIndex, [MarshalAs(UnmanagedType.BStr)] [In()] string sDBName);

		[DispId(60)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ADBSProbeForHost([In()] int nHostIndex);

		[DispId(61)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		bool ADBSMoveHost([In()] int nHostIndex, [In()] int nNewIndex);

		[DispId(62)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		void ADBSResetHosts();
	}
}
