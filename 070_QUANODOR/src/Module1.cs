/*
 * Declares pinned static fields, native bindings to Win32, the C runtime and native C++ library
 * entry points, and small helpers that work on native objects through raw pointers. The helpers
 * reach native record members by fixed byte offsets: a RecordFilter holds two WideString members
 * at offsets 20 and 48, three one-byte flags at 80, 81 and 82, and two 32-bit words at 4 and 8
 * whose difference gives a record count. Wide-character helpers treat each char as a 16-bit unit,
 * so element counts are doubled into byte counts before reaching memmove. Assignment-style helpers
 * return their first argument, so calls can be chained.
 */
using b;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module1
{
    /// <summary>
    /// FixedAddressValueType keeps this static at one address for its whole lifetime, so native
    /// code can hold a pointer to it without the garbage collector moving it; the same applies to
    /// every pinned field below.
    /// </summary>
    [FixedAddressValueType]
    internal static int activeFiberCount;

    [FixedAddressValueType]
    internal static b.Progress.State threadState;

    [FixedAddressValueType]
    internal static bool isFiberInitialized;

    [FixedAddressValueType]
    internal static b.Progress.State exitState;

    [FixedAddressValueType]
    internal static int threadIndex;

    [FixedAddressValueType]
    internal static b.Progress.State cleanupState;

    [FixedAddressValueType]
    internal static b.Progress.State finalState;

    /// <summary>
    /// Count that goes with the two pointers below, which each address a sequence of parameterless
    /// unmanaged function pointers.
    /// </summary>
    [FixedAddressValueType]
    internal static uint __exit_list_size_app_domain;

    /// <summary>
    /// Pointer to a sequence of parameterless unmanaged function pointers, paired with the end
    /// pointer declared next.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitbegin_app_domain;

    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitend_app_domain;

    /// <summary>
    /// Untyped native pointer, pinned like the counters beside it so its address stays fixed.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe void* fiberData;

    [FixedAddressValueType]
    internal static int fiberIndex;

    /// <summary>
    /// EncodePointer and DecodePointer are inverse Win32 calls: a pointer passed through
    /// EncodePointer is recovered by DecodePointer within the same process. The reliability
    /// contract declares that these calls succeed and leave state intact inside a constrained
    /// execution region.
    /// </summary>
    [DllImport("KERNEL32.dll", EntryPoint = "DecodePointer")]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SecurityCritical]
    [SuppressUnmanagedCodeSecurity]
    public static unsafe extern void* DecodePointer([In] void* Ptr);

    /// <summary>
    /// Returns the C runtime's encoded form of a null pointer, so a stored encoded value can be
    /// compared against it without decoding it first.
    /// </summary>
    [DllImport("MSVCR100.dll", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_encoded_null")]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SecurityCritical]
    [SuppressUnmanagedCodeSecurity]
    public static unsafe extern void* _encoded_null();

    [DllImport("KERNEL32.dll", EntryPoint = "EncodePointer")]
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [SecurityCritical]
    [SuppressUnmanagedCodeSecurity]
    public static unsafe extern void* EncodePointer([In] void* Ptr);

    /// <summary>
    /// These bindings name no library file, so the entry point string alone identifies the native
    /// function; with ThisCall the first pointer argument is passed as the native object instance.
    /// Argument types and order must match the native signature exactly, because nothing is checked
    /// at the boundary.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??3_Container_base0@std@@QAEXPAX@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ReleaseContainerBase(std._Container_base0 * p0);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??1facet@locale@std@@UAE@XZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ReleaseLocaleFacet(std.locale.facet * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "??2@YAPAXI@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void* AllocateMemory(uint p0);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?_clear@RecordFilter@FoX@@AAEXXZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ConstructRecordFilter(FoX.RecordFilter * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__CxxQueryExceptionSize", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern int __CxxQueryExceptionSize();

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__CxxDetectRethrow", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxDetectRethrow(void * p0);

    [DllImport("", CallingConvention = CallingConvention.StdCall, EntryPoint = "_CxxThrowException@8", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void _CxxThrowException(void * p0, _s__ThrowInfo * p1);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__CxxUnregisterExceptionObject", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void __CxxUnregisterExceptionObject(void * p0, int p1);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "??3@YAXPAX@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void delete(void * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__CxxExceptionFilter", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxExceptionFilter(void * p0, void * p1, int p2, void * p3);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "terminate", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void DisposeExceptionObject(void * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__CxxRegisterExceptionObject", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __CxxRegisterExceptionObject(void * p0, void * p1);

    /// <summary>
    /// Standard memmove copies p2 bytes and allows the source and destination ranges to overlap;
    /// every copy helper below funnels through it.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "memmove", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void * memmove(void * p0, void * p1, uint p2);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__ExceptionPtrCopy", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void __ExceptionPtrCopy(void * p0, void * p1);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "?uncaught_exception@std@@YA_NXZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ReleaseNarrowString(sbyte * p0);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??0_Lockit@std@@QAE@H@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std._Lockit * SetLockitState(std._Lockit * p0, int p1);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??1_Lockit@std@@QAE@XZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ReleaseLockit(std._Lockit * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "?__uncaught_exception@std@@YA_NXZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void FreeNarrowBuffer(sbyte * p0);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??4exception@std@@QAEAAV01@ABV01@@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.exception * AssignException(std.exception * p0, std.exception * p1);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??0exception@std@@QAE@ABQBD@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.exception * ConstructExceptionFromMessage(std.exception * p0, sbyte * * p1);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?_Tidy@exception@std@@IAEXXZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void DestroyException(std.exception * p0);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?swap@_Container_base0@std@@QAEXAAU12@@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void CopyContainerBase(std._Container_base0 * p0, std._Container_base0 * p1);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?_setInfo@StructuredException@FoX@@IAE_NPAUStructInfo@2@_K@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void DestroyStructuredException(FoX.StructuredException * p0);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??0WinOperationException@FoX@@QAE@PBDK1ABVexception@std@@@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void DestroyWinOperationException(FoX.WinOperationException * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_CIlog", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void RaiseRuntimeError(uint p0, uint p1);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?WriteText@TextStore@Care2@FoX@@QAAPADPAUIGenericTextWriter@23@F@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe char * ExtractTextContent(FoX.Care2.TextStore * p0, std.bu * p1, uint p2, byte * p3);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?WriteBinary@TextStore@Care2@FoX@@QAAF_NPAUIGenericBinaryWriter@23@F@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe byte AppendTextStore(FoX.Care2.TextStore * p0, std.bu * p1, uint p2);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?GetDistance@ResItem64@Care2@FoX@@QAAHM_K@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int SetResItemWeight(FoX.Care2.ResItem64 * p0, float p1, ulong p2);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??4TextItem@Care2@FoX@@QAAAAV012@ABV0xmlwrap@std@@@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe FoX.Care2.TextItem * AppendTextItemString(FoX.Care2.TextItem * p0, std.bu * p1);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "??4TextItem@Care2@FoX@@QAAAAV012@PBD@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe FoX.Care2.TextItem * AppendTextItemChars(FoX.Care2.TextItem * p0, char * p1);

    /// <summary>
    /// MarshalAs U1 reads the native result as a single byte, where zero means false; the default
    /// four-byte bool marshalling would read beyond the native return value.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?IsEmpty@ResultsStore@Care2@FoX@@QBA_NXZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe bool HasResultsStoreEntries(FoX.Care2.ResultsStore * p0);

    /// <summary>
    /// Standard wcscpy_s takes the destination capacity in wide characters, counting the
    /// terminator, and returns a nonzero error code when the source does not fit or a pointer is
    /// null.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "wcscpy_s", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int wcscpy_s(char * p0, uint p1, char * p2);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__iob_func", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe _iobuf * __iob_func();

    /// <summary>
    /// calloc returns p0 * p1 bytes set to zero, or null on failure; memory obtained this way must
    /// be released through free.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "calloc", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void * calloc(uint p0, uint p1);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "free", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void free(void * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "??2ResultsStore@Care2@FoX@@SAPAU123@XZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe FoX.Care2.ResultsStore * CreateResultsStore();

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?GetParams@CareQuery@FoX@@AAAAAVQueryParameters@Care2@2@XZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe FoX.Care2.QueryParameters * GetQueryParameters(FoX.CareQuery * p0);

    /// <summary>
    /// Single-byte boolean result as above; the remaining pointer arguments are output slots that
    /// the native call fills.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?GetBookmarkColumnValue@CareQuery@FoX@@QBA_NIAAV?$basic_string@DU?$char_traits@D@std@@V?$allocator@D@2@@std@@PAMPAG@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [return: MarshalAs(UnmanagedType.U1)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe bool ReadQueryParameters(FoX.CareQuery * p0, uint p1, WideString * p2, float * p3, FoX.Care2.eStrType * p4, ushort * p5);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "?distance@ResItem64@Care2@FoX@@QAAHPAU123@@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe WideString * CopyStdString(WideString * p0, WideString * p1);

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?GetFilterColCount@RecordFilter@FoX@@QBAHXZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int GetFilterRecordCount(FoX.RecordFilter * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "??2RecordFilter@FoX@@SAPAU12@XZ", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe FoX.RecordFilter * CreateRecordFilter();

    [DllImport("", CallingConvention = CallingConvention.ThisCall, EntryPoint = "?GetColSQL@RecordFilter@FoX@@QBA?AV?$complex@M@std@@IAAV?$basic_string@DU?$char_traits@D@std@@V?$allocator@D@2@@4@AAV?$ostreambuf_iterator@DU?$char_traits@D@std@@@4@@Z", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ApplyRecordFilter(FoX.RecordFilter * p0, WideString * p1, EntryRecord * p2);

    /// <summary>
    /// Returns zero on success and writes the opened key handle through p2; any other value is a
    /// Win32 error code.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.StdCall, EntryPoint = "RegOpenKeyW", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int RegOpenKeyW(HKEY__ * p0, char * p1, HKEY__ * * p2);

    /// <summary>
    /// p5 is in/out: on entry it gives the capacity of p4 in bytes, and on return it holds the byte
    /// size of the value data.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.StdCall, EntryPoint = "RegQueryValueExW", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int RegQueryValueExW(HKEY__ * p0, char * p1, uint * p2, uint * p3, byte * p4, uint * p5);

    /// <summary>
    /// _wtoi parses leading decimal digits of a wide string and returns 0 when none are present.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_wtoi", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int _wtoi(char * p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void * _getFiberPtrId();

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_amsg_exit", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void _amsg_exit(int p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void __security_init_cookie();

    /// <summary>
    /// Blocks the calling thread for p0 milliseconds.
    /// </summary>
    [DllImport("", CallingConvention = CallingConvention.StdCall, EntryPoint = "Sleep", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void Sleep(uint p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_cexit", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void _cexit();

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "__FrameUnwindFilter", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int __FrameUnwindFilter(_EXCEPTION_POINTERS * p0);

    [DllImport("", CallingConvention = CallingConvention.Cdecl, EntryPoint = "terminate", CharSet = CharSet.None, ExactSpelling = false, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern void terminate();

    /// <summary>
    /// The copy is delegated to __ExceptionPtrCopy. Returning r lets the call be used like a C++
    /// assignment expression.
    /// </summary>
    [SpecialName]
    internal static unsafe std._Exception_ptr * AssignExceptionPtr(std._Exception_ptr * r, std._Exception_ptr * _Rhs)
    {
        Module1.__ExceptionPtrCopy((void *) r,(void *) _Rhs);
        return r;
    }

    /// <summary>
    /// The size argument is ignored and no memory is allocated: the caller constructs the object
    /// directly at _Where, which must already be large enough.
    /// </summary>
    internal static unsafe void * PlacementAllocate(uint __unnamed000, void * _Where)
    {
        return _Where;
    }

    /// <summary>
    /// Pairs with PlacementAllocate. That method allocated nothing, so there is nothing to release
    /// here.
    /// </summary>
    internal static unsafe void delete(void * r, void * s)
    {
    }

    /// <summary>
    /// _N counts characters, so it is doubled into bytes; for example, _N = 5 moves 10 bytes.
    /// memmove makes overlapping ranges behave correctly. For counts above uint.MaxValue / 2 the
    /// multiplication wraps around.
    /// </summary>
    internal static unsafe char * wmemmove(char * _S1, char * _S2, uint _N)
    {
        return (char *)Module1.memmove((void *)_S1,(void *)_S2, _N * 2u);
    }

    /// <summary>
    /// Counts the 16-bit units before the first zero unit, without counting the terminator. The
    /// pointer arithmetic runs on 32-bit int values.
    /// </summary>
    internal static unsafe uint GetWideStringLength(char * _First)
    {
        char * r = _First;
        // An empty string (first unit zero) skips the loop, so r == _First and the result is 0.
        if (*(short *)_First != 0)
        {
            do
            {
                // Advances one wide character (2 bytes) at a time until a zero unit is found.
                r = (char *)((int) r + 2);
            }
            while (*(short *)r != 0);
        }
        // The byte distance shifted right by one gives the character count; for "ab", r ends 4
        // bytes past _First, and 4 >> 1 = 2.
        return (uint)(int)((int) r - (int) _First >> 1);
    }

    /// <summary>
    /// Same byte conversion as wmemmove: _Count wide characters become _Count * 2 bytes, and
    /// overlapping ranges are handled by memmove.
    /// </summary>
    internal static unsafe char * CopyWideChars(char * _First1, char * _First2, uint _Count)
    {
        return (char *)Module1.memmove((void *)_First1,(void *)_First2, _Count * 2u);
    }

    /// <summary>
    /// Copies exactly one 16-bit unit; no terminator is written.
    /// </summary>
    internal static unsafe void CopyWideChar(char * _Left, char * _Right)
    {
        *(short *)_Left = *(short *)_Right;
    }

    /// <summary>
    /// Narrow characters are one byte each, so _Count goes to memmove unchanged.
    /// </summary>
    internal static unsafe sbyte * CopyNarrowChars(sbyte * _First1, sbyte * _First2, uint _Count)
    {
        return (sbyte *)Module1.memmove((void *)_First1,(void *)_First2, _Count);
    }

    internal static unsafe void CopyNarrowChar(sbyte * _Left, sbyte * _Right)
    {
        *_Left = *_Right;
    }

    /// <summary>
    /// The iterator base owns no resources, so its teardown does nothing.
    /// </summary>
    internal static unsafe void DestroyIteratorBase(std._Iterator_base0 * r, void * s)
    {
    }

    /// <summary>
    /// Both 32-bit words of the target, at offsets 0 and 4, are zeroed first. This way wy works on
    /// r starting from known zero fields rather than whatever memory was there before.
    /// </summary>
    [SpecialName]
    internal static unsafe std._Iterator_base12 * CopyConstructIterator(std._Iterator_base12 * r, std._Iterator_base12 * _Right)
    {
        *(int *) r = 0;
        *(int *)((int) r + 4) = 0;
        Module1.wy(r, _Right);
        return r;
    }

    /// <summary>
    /// No teardown work is done for this iterator type.
    /// </summary>
    internal static unsafe void DestroyIterator(std._Iterator_base12 * r)
    {
    }

    [SpecialName]
    internal static unsafe std.bl * AssignBlState(std.bl * r, std.bl * s)
    {
        return r;
    }

    /// <summary>
    /// The pointer is reinterpreted as its std::exception base at the same address and passed to
    /// DestroyException. The same pattern is used for system_error and ios_base::failure below.
    /// </summary>
    internal static unsafe void DisposeRuntimeError(std.runtime_error * r)
    {
        Module1.DestroyException((std.exception *) r);
    }

    /// <summary>
    /// Only the first 32-bit word of the locale is copied from _Right into r. That same word is
    /// then passed to ReleaseLocaleFacet as a facet pointer.
    /// </summary>
    [SpecialName]
    internal static unsafe std.locale * AssignLocale(std.locale * r, std.locale * _Right)
    {
        int s = *(int *) _Right;
        *(int *) r = s;
        Module1.ReleaseLocaleFacet((std.locale.facet *) s);
        return r;
    }

    internal static unsafe void DisposeSystemError(std.system_error * r)
    {
        Module1.DestroyException((std.exception *) r);
    }

    internal static unsafe void DisposeIosFailure(std.ios_base.failure * r)
    {
        Module1.DestroyException((std.exception *) r);
    }

    /// <summary>
    /// A SubstitutionPair holds two WideString values 28 bytes apart, at offsets 0 and 28. Each is
    /// handed to yu with the same 0 and uint.MaxValue arguments that SetPatternText uses.
    /// </summary>
    internal static unsafe FoX.SubstitutionPair * AssignSubstitutionPair(FoX.SubstitutionPair * r, FoX.SubstitutionPair * s)
    {
        Module1.yu((WideString *) r,(WideString *) s, 0u, uint.MaxValue);
        Module1.yu((WideString *)((int) r + 28),(WideString *)((int) s + 28), 0u, uint.MaxValue);
        return r;
    }

    /// <summary>
    /// Returns a pointer into the filter itself, not a copy, so it stays valid only while the
    /// filter does. Offsets 20 and 48 are 28 bytes apart, matching the WideString spacing seen in
    /// AssignSubstitutionPair.
    /// </summary>
    internal static unsafe WideString * GetPatternText(FoX.RecordFilter * r)
    {
        return (WideString *)((int) r + 20);
    }

    /// <summary>
    /// Writes into the member at offset 20 through yu, using the same arguments as every other
    /// string assignment in this class.
    /// </summary>
    internal static unsafe void SetPatternText(FoX.RecordFilter * r, WideString * newVal)
    {
        Module1.yu((WideString *)((int) r + 20),(WideString *) newVal, 0u, uint.MaxValue);
    }

    /// <summary>
    /// Like GetPatternText, this returns an interior pointer to the member at offset 48 rather than
    /// a copy.
    /// </summary>
    internal static unsafe WideString * GetReplacementText(FoX.RecordFilter * r)
    {
        return (WideString *)((int) r + 48);
    }

    internal static unsafe void SetReplacementText(FoX.RecordFilter * r, WideString * newVal)
    {
        Module1.yu((WideString *)((int) r + 48),(WideString *) newVal, 0u, uint.MaxValue);
    }

    /// <summary>
    /// The three flags occupy consecutive single bytes at offsets 80, 81 and 82. The U1 marshalling
    /// keeps each bool to one byte, so writing one flag never overwrites its neighbour.
    /// </summary>
    internal static unsafe void SetAnchorStart(FoX.RecordFilter * r, [MarshalAs(UnmanagedType.U1)] bool NewVal)
    {
        *(bool *)((int) r + 80) = NewVal;
    }

    /// <summary>
    /// Any nonzero byte reads as true, so values written by native code other than 0 or 1 still
    /// count as set.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsAnchorStart(FoX.RecordFilter * r)
    {
        return *(byte *)((int) r + 80) != 0;
    }

    /// <summary>
    /// Second flag byte, at offset 81; it is written and read the same way as the flag at 80.
    /// </summary>
    internal static unsafe void SetAnchorEnd(FoX.RecordFilter * r, [MarshalAs(UnmanagedType.U1)] bool NewVal)
    {
        *(bool *)((int) r + 81) = NewVal;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsAnchorEnd(FoX.RecordFilter * r)
    {
        return *(byte *)((int) r + 81) != 0;
    }

    /// <summary>
    /// Third flag byte, at offset 82.
    /// </summary>
    internal static unsafe void SetMatchAll(FoX.RecordFilter * r, [MarshalAs(UnmanagedType.U1)] bool NewVal)
    {
        *(bool *)((int) r + 82) = NewVal;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsMatchAll(FoX.RecordFilter * r)
    {
        return *(byte *)((int) r + 82) != 0;
    }

    /// <summary>
    /// Subtracts the 32-bit word at offset 4 from the one at offset 8 and divides the byte distance
    /// by 56, the size of one record. For example, 0x1000 and 0x10E0 give 224 / 56 = 4. Equal words
    /// give 0, and integer division drops any partial record.
    /// </summary>
    internal static unsafe uint GetRecordCount(FoX.RecordFilter * r)
    {
        return (uint)((*(int *)((int) r + 4 + 4) - *(int *)((int) r + 4)) / 56);
    }

}
