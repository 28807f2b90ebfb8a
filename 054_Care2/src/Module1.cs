/*
 * Declares P/Invoke bindings from Module1 to exported C++ functions in ResSearch_Interface.dll and
 * to the Windows loader functions LoadLibraryExW and FreeLibrary. Native objects never become
 * managed types; they pass only as raw pointers. Factory exports return CareQuery, RecordFilter,
 * RecordSearch and TextReader pointers, and the member-function exports take that object pointer
 * back as p0. Text crosses as NativeBuffer pointers to native memory supplied by the caller.
 * ExecuteSearch is where the two object kinds meet: it takes a RecordSearch and a CareQuery and
 * yields a ResultsStore pointer.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module1
{
	/// <summary>
	/// On x64 the Cdecl setting is ignored and the single x64 convention applies, so the member
	/// exports below receive their object pointer as the first argument. SetLastError makes the
	/// runtime save the thread's last error after each call.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?CreateCareQuery@FoX@@YAPEAVCareQuery@1@W4eQueryType@1@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.CareQuery* CreateCareQuery(FoX.eQueryType p0);

	/// <summary>
	/// Bound to CareQuery::GetParameterSubset rather than to an export of its own name; it returns
	/// the QueryParameters pointer for the query passed as p0.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetParameterSubset@CareQuery@FoX@@QEAAPEAVQueryParameters@Care2@3@XZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.Care2.QueryParameters* GetQueryParameters(FoX.CareQuery* p0);

	/// <summary>
	/// The export is CareQuery::InsertFilter. It takes two const char pointers (p1, p2), a float, a
	/// _eStrType value and two unsigned shorts, and returns an unsigned int.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?InsertFilter@CareQuery@FoX@@QEAAIPEBD0MW4_eStrType@Care2@3@GG@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint AddQueryTerm(FoX.CareQuery* p0, NativeBuffer* p1, NativeBuffer* p2, float p3, FoX.Care2._eStrType p4, ushort p5, ushort p6);

	[DllImport("ResSearch_Interface.dll", EntryPoint = "?DestroyCareQuery@FoX@@YAXPEAVCareQuery@1@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DisposeCareQuery(FoX.CareQuery* p0);

	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetMatchingCount@RecordFilter@FoX@@UEAAHXZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int GetFilterCount(FoX.RecordFilter* p0);

	[DllImport("ResSearch_Interface.dll", EntryPoint = "?CreateRecordFilter@FoX@@YAPEAURecordFilter@1@XZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.RecordFilter* CreateRecordFilter();

	/// <summary>
	/// Bound to RecordFilter::GetValue taking a const char pointer and a std::string reference. p2
	/// fills the reference slot, so the block it points to is treated natively as that string
	/// object.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetValue@RecordFilter@FoX@@UEAAXPEBDAEAV?$basic_string@DU?$char_traits@D@std@@V?$allocator@D@2@@std@@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void AddFilterClause(FoX.RecordFilter* p0, NativeBuffer* p1, NativeBlockNine* p2);

	/// <summary>
	/// Bound to RecordFilter::GetField(const char*), which returns std::string by value. Under the
	/// MSVC x64 convention, a by-value class result goes through a hidden pointer placed after the
	/// object pointer. That is p1 here, and the same address comes back as the result. p2 is the
	/// char pointer argument.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetField@RecordFilter@FoX@@UEAA?AV?$basic_string@DU?$char_traits@D@std@@V?$allocator@D@2@@std@@PEBD@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern NativeBuffer* GetFilterValue(FoX.RecordFilter* p0, NativeBuffer* p1, NativeBuffer* p2);

	/// <summary>
	/// Same hidden-result pattern for RecordFilter::GetValue taking two const char pointers. p1
	/// receives the returned string, and p2 and p3 are the two text arguments.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetValue@RecordFilter@FoX@@UEAA?AV?$basic_string@DU?$char_traits@D@std@@V?$allocator@D@2@@std@@PEBD1@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern NativeBuffer* GetFilterField(FoX.RecordFilter* p0, NativeBuffer* p1, NativeBuffer* p2, NativeBuffer* p3);

	/// <summary>
	/// The export is RecordFilter::GetSubstitution, which takes a const wchar_t pointer. Here that
	/// argument is declared as a ulong, so p1 carries the address as a 64-bit integer.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetSubstitution@RecordFilter@FoX@@UEAA?AUSubstitutionPair@2@PEB_W@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.SubstitutionPair* GetSubstitutionPair(FoX.RecordFilter* p0, ulong p1);

	/// <summary>
	/// Bound to RecordFilter::FreeSubstitution(const wchar_t*). As above, p1 holds that pointer
	/// value as a 64-bit integer.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?FreeSubstitution@RecordFilter@FoX@@UEAAXPEB_W@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void RemoveFilterAt(FoX.RecordFilter* p0, ulong p1);

	/// <summary>
	/// Bound to RecordFilter::Run, whose parameters are a char pointer (filled by p1) and a
	/// _eWinSubstitutionTypes value (the slot p2 fills).
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Run@RecordFilter@FoX@@UEAAXPEADW4_eWinSubstitutionTypes@2@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void SetFilterPair(FoX.RecordFilter* p0, NativeBuffer* p1, NativeBuffer* p2);

	/// <summary>
	/// Overload of the RecordSearch factory taking a const wchar_t pointer and two C++ bools, so p0
	/// must point to UTF-16 text. U1 marshals each bool as one byte; the default would be a
	/// four-byte Win32 BOOL, which does not match a C++ bool.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?CreateRecordSearch@FoX@@YAPEAVRecordSearch@Care2@1@PEB_W_N1@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.Care2.RecordSearch* CreateRecordSearch(NativeBuffer* p0, [MarshalAs(UnmanagedType.U1)] bool p1, [MarshalAs(UnmanagedType.U1)] bool p2);

	/// <summary>
	/// Parameterless overload of the same factory export.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?CreateRecordSearch@FoX@@YAPEAVRecordSearch@Care2@1@XZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.Care2.RecordSearch* CreateDefaultRecordSearch();

	/// <summary>
	/// This and the next four bindings target overloads of RecordSearch::Setup, told apart only by
	/// the mangled parameter list. The parameter types are, in order: wide string, bool,
	/// SearchTypeVersion value, SearchEase value, and none.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Setup@RecordSearch@Care2@FoX@@QEAAXPEB_W@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void SetSearchText(FoX.Care2.RecordSearch* p0, NativeBuffer* p1);

	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Setup@RecordSearch@Care2@FoX@@QEAAX_N@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void SetSearchFlag(FoX.Care2.RecordSearch* p0, [MarshalAs(UnmanagedType.U1)] bool p1);

	/// <summary>
	/// Bound to RecordSearch::SetDataSetLabel, which takes a BackRecordCollection pointer and an
	/// unsigned int. p1 carries that pointer as a 64-bit integer.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?SetDataSetLabel@RecordSearch@Care2@FoX@@QEAAIPEAVBackRecordCollection@23@I@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint GetSearchOption(FoX.Care2.RecordSearch* p0, ulong p1, uint p2);

	/// <summary>
	/// Bound to RecordSearch::AddDataSet, which has the same parameter shape as the previous
	/// binding. Again, p1 is the collection pointer held in a ulong.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?AddDataSet@RecordSearch@Care2@FoX@@QEAAIPEAVBackRecordCollection@23@I@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint GetSearchLimit(FoX.Care2.RecordSearch* p0, ulong p1, uint p2);

	/// <summary>
	/// Setup overload taking a SearchTypeVersion value. p2 is passed where that enum is expected,
	/// and the export returns an unsigned int.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Setup@RecordSearch@Care2@FoX@@QEAAIW4SearchTypeVersion@23@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint GetSearchOffset(FoX.Care2.RecordSearch* p0, uint p1);

	/// <summary>
	/// Setup overload taking a SearchEase value, also returning an unsigned int.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Setup@RecordSearch@Care2@FoX@@QEAAIW4SearchEase@23@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint GetSearchWeight(FoX.Care2.RecordSearch* p0, uint p1);

	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Setup@RecordSearch@Care2@FoX@@QEAAXXZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void ResetSearch(FoX.Care2.RecordSearch* p0);

	/// <summary>
	/// Bound to RecordSearch::SetMatchCount, which takes a BackRecordCollection pointer. p1 carries
	/// that pointer as a 64-bit integer.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?SetMatchCount@RecordSearch@Care2@FoX@@QEAAXPEAVBackRecordCollection@23@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void SetSearchThreshold(FoX.Care2.RecordSearch* p0, ulong p1);

	/// <summary>
	/// Bound to RecordSearch::Run. p1 is UTF-16 text, p2 an unsigned int, p3 a string-type value,
	/// and p4 a one-byte C++ bool.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Run@RecordSearch@Care2@FoX@@QEAAIPEB_WIW4_eStrType@23@_N@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint RunSearchTerm(FoX.Care2.RecordSearch* p0, NativeBuffer* p1, uint p2, FoX.Care2._eStrType p3, [MarshalAs(UnmanagedType.U1)] bool p4);

	/// <summary>
	/// Bound to RecordSearch::Exit, which returns an unsigned int.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?Exit@RecordSearch@Care2@FoX@@QEAAIXZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern uint GetSearchResultCount(FoX.Care2.RecordSearch* p0);

	/// <summary>
	/// Bound to RecordSearch::GenerateMatches. It takes the query pointer p1 and returns a
	/// ResultsStore pointer.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GenerateMatches@RecordSearch@Care2@FoX@@QEAAPEAVResultsStore@23@PEAVCareQuery@3@@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.Care2.ResultsStore* ExecuteSearch(FoX.Care2.RecordSearch* p0, FoX.CareQuery* p1);

	/// <summary>
	/// p0 is a null-terminated UTF-16 path, and p1 is the reserved handle argument, which Win32
	/// requires to be null. On failure the result is null, and SetLastError keeps the cause
	/// readable through Marshal.GetLastWin32Error.
	/// </summary>
	[DllImport("api-ms-win-core-libraryloader-l1-2-0.dll", EntryPoint = "LoadLibraryExW", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern HINSTANCE__* LoadLibraryExW(char* p0, void* p1, uint p2);

	/// <summary>
	/// FreeLibrary returns nonzero on success and zero on failure. It is imported through a
	/// different API-set name than LoadLibraryExW, but both names resolve to the system loader.
	/// </summary>
	[DllImport("api-ms-win-core-libraryloader-l1-1-0.dll", EntryPoint = "FreeLibrary", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int FreeLibrary(HINSTANCE__* p0);

	/// <summary>
	/// Bound to TextReader::GetNext, which returns an int.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetNext@TextReader@FoX@@QEAAHXZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern int CloseTextReader(FoX.TextReader* p0);

	/// <summary>
	/// Bound to the free factory FoX::GetTextReader, which returns a TextReader pointer.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetTextReader@FoX@@YAPEAVTextReader@1@XZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern FoX.TextReader* CreateTextReader();

	/// <summary>
	/// Bound to TextReader::GetField(int), which returns std::string by value. p1 is the hidden
	/// result slot, the same address is returned, and p2 is the int argument.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetField@TextReader@FoX@@QEAA?AV?$basic_string@DU?$char_traits@D@std@@V?$allocator@D@2@@std@@H@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern NativeBuffer* ReadLine(FoX.TextReader* p0, NativeBuffer* p1, int p2);

	/// <summary>
	/// Bound to the GetField overload that takes a std::string reference and an int and returns
	/// nothing. p1 fills the reference slot.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetField@TextReader@FoX@@QEAAXAEAV?$basic_string@DU?$char_traits@D@std@@V?$allocator@D@2@@std@@H@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void OpenTextFile(FoX.TextReader* p0, NativeBuffer* p1, int p2);

	/// <summary>
	/// Bound to TextReader::MoveToEndOfRecord.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?MoveToEndOfRecord@TextReader@FoX@@QEAAXXZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void RewindTextReader(FoX.TextReader* p0);

	/// <summary>
	/// Offsets are signed 64-bit, so a value read here can be passed back unchanged to
	/// SetReaderPosition.
	/// </summary>
	[DllImport("ResSearch_Interface.dll", EntryPoint = "?GetOffsetPos@TextReader@FoX@@QEAA_JXZ", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern long GetReaderPosition(FoX.TextReader* p0);

	[DllImport("ResSearch_Interface.dll", EntryPoint = "?SetOffsetPos@TextReader@FoX@@QEAAX_J@Z", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public unsafe static extern void SetReaderPosition(FoX.TextReader* p0, long p1);
}
