/*
 * Declares the native entry points of a record-search library and a few kernel32 and msvcrt
 * helpers, and adds managed helpers around them. Query, filtering-record and search objects live
 * on the native side and are passed around as raw pointers, with each create call paired with a
 * release call. FindDLLPath chooses the directory to load from, and Load_DLLs loads FoxBase before
 * RecSearch. The unload methods free the two shared handle fields m_hFoxResSearch2 and
 * m_hFoxBaseX64 and reset them to null. The remaining helpers read keys and items out of native
 * memory by fixed byte offsets.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using FoX;
using FoX.Care2;

[assembly: AssemblyVersion("0.0.0.0")]

internal partial class Module1
{
    /// <summary>
    /// Every import in this group binds with the C calling convention, and SetLastError lets
    /// callers read the native error code through Marshal.GetLastWin32Error right after the call.
    /// </summary>
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe FoxFilteringRecords* CreateFilteringRecords(std.ci* p0);

    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe std.OpaqueBlockF* GetFilteringRecordsIterator(FoxFilteringRecords* p0);

    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int ReleaseRefCounter(RefCounter* p0);

    /// <summary>
    /// The query pointer returned here is the first argument of every other query call, including
    /// ReleaseCareQuery.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern unsafe CareQuery* CreateCareQuery(eQueryType p0);

    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe QueryParameters* GetQueryParameters(CareQuery* p0);

    /// <summary>
    /// The two ushort arguments go to the native side as 16-bit values, and the uint result comes
    /// back unchanged.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern unsafe uint AddQueryCondition(CareQuery* p0, std.wstring* p1, float p2, eStrType p3, ushort p4, ushort p5);

    /// <summary>
    /// The result is marshalled as a single byte, so any nonzero byte reads as true; the four
    /// out-values are written through the caller's pointers, which must point to valid storage.
    /// </summary>
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern unsafe bool TryGetQueryCondition(CareQuery* p0, uint p1, std.wstring* p2, float* p3, eStrType* p4, ushort* p5);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void ReleaseCareQuery(CareQuery* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern unsafe void SetQueryFilteringRecords(CareQuery* p0, FoxFilteringRecords* p1);

    /// <summary>
    /// Both CreateRecordSearch overloads bind to the same export name and differ only in their
    /// parameter lists, so the argument count picks which signature is used.
    /// </summary>
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe RecordSearch* CreateRecordSearch(std.wstring* p0, [MarshalAs(UnmanagedType.U1)] bool p1, [MarshalAs(UnmanagedType.U1)] bool p2, [MarshalAs(UnmanagedType.U1)] bool p3, std.wstring* p4);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern unsafe RecordSearch* CreateRecordSearch([MarshalAs(UnmanagedType.U1)] bool p0, std.wstring* p1);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern unsafe void SetSearchText(RecordSearch* p0, std.wstring* p1);

    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe void SetSearchFlag(RecordSearch* p0, [MarshalAs(UnmanagedType.U1)] bool p1);

    /// <summary>
    /// SetSearchLimit, SetSearchOffset, SetSearchWeight and SetSearchThreshold share one shape: a
    /// search pointer and a uint in, and a uint out.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern unsafe uint SetSearchLimit(RecordSearch* p0, uint p1);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe uint SetSearchOffset(RecordSearch* p0, uint p1);

    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe uint SetSearchWeight(RecordSearch* p0, uint p1);

    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern unsafe uint SetSearchThreshold(RecordSearch* p0, uint p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern unsafe void ReleaseRecordSearch(RecordSearch* p0);

    [SuppressUnmanagedCodeSecurity]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    internal static extern unsafe void SetSearchHandle(RecordSearch* p0, ulong p1);

    /// <summary>
    /// Runs the search on the given record search, with bool arguments marshalled as one byte;
    /// GetSearchResultCount and GetSearchResults read from the same search afterwards.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern unsafe uint ExecuteSearch(RecordSearch* p0, std.wstring* p1, uint p2, eStrType p3, [MarshalAs(UnmanagedType.U1)] bool p4);

    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe uint GetSearchResultCount(RecordSearch* p0);

    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe ResultsStore* GetSearchResults(RecordSearch* p0, CareQuery* p1);

    [SuppressUnmanagedCodeSecurity]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [DllImport("ResSearch_Interface.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern unsafe int GetRefCount(RefCounter* p0);

    /// <summary>
    /// GetTempPathW takes the buffer length in characters and returns the number of characters
    /// written.
    /// </summary>
    [DllImport("kernel32.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe uint GetTempPathW(uint p0, char* p1);

    /// <summary>
    /// wcscat_s appends p2 to the null-terminated string in p0, where p1 is the total buffer size
    /// in characters; it returns zero on success.
    /// </summary>
    [DllImport("msvcrt.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe int wcscat_s(char* p0, ulong p1, char* p2);

    [DllImport("kernel32.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    internal static extern unsafe HINSTANCE__* LoadLibraryExW(char* p0, void* p1, uint p2);

    /// <summary>
    /// FreeLibrary returns nonzero on success.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    [DllImport("kernel32.dll", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
    internal static extern unsafe int FreeLibrary(HINSTANCE__* p0);

    /// <summary>
    /// Returns a directory ending in a backslash, so a file name can be appended directly. Example:
    /// for a sTestPath of X\CareServer\Tests\run.exe with no matching DLL beside it, the result is
    /// X\Products\Release64\.
    /// </summary>
    internal static unsafe string FindDLLPath(string sTestPath, string sDllName)
    {
        // If the DLL sits next to sTestPath, that directory wins and the fallback is not tried.
        if (File.Exists(Path.Combine(Path.GetDirectoryName(sTestPath), sDllName)))
        {
            return Path.GetDirectoryName(sTestPath) + "\\";
        }
        // The cut is made at the last "CareServer", so the deepest match is used. If the text is
        // absent, LastIndexOf returns -1 and Substring throws ArgumentOutOfRangeException.
        string path = sTestPath.Substring(0, sTestPath.LastIndexOf("CareServer"));
        path = Path.Combine(path, "Products", "Release64");
        return path + "\\";
    }

    internal static void Load_DLLs()
    {
        // FoxBase is loaded before RecSearch.
        Load_FoxBase_DLL();
        Load_RecSearch_DLL();
    }

    internal static unsafe void Unload_DLLs()
    {
        // Handles are freed in the reverse order of loading. Setting each field to null after
        // FreeLibrary makes a repeated call do nothing.
        if (m_hFoxResSearch2 != null)
        {
            FreeLibrary(m_hFoxResSearch2);
            m_hFoxResSearch2 = null;
        }
        if (m_hFoxBaseX64 != null)
        {
            FreeLibrary(m_hFoxBaseX64);
            m_hFoxBaseX64 = null;
        }
    }

    /// <summary>
    /// Frees only the RecSearch handle and leaves the FoxBase handle loaded.
    /// </summary>
    internal static unsafe void Unload_RecSearch_DLL()
    {
        if (m_hFoxResSearch2 != null)
        {
            FreeLibrary(m_hFoxResSearch2);
            m_hFoxResSearch2 = null;
        }
    }

    /// <summary>
    /// Frees only the FoxBase handle.
    /// </summary>
    internal static unsafe void Unload_FoxBase_DLL()
    {
        if (m_hFoxBaseX64 != null)
        {
            FreeLibrary(m_hFoxBaseX64);
            m_hFoxBaseX64 = null;
        }
    }

    /// <summary>
    /// Treats _Dest as a 260-character wide buffer that already holds a null-terminated string,
    /// which may be empty, and appends _Source to it. The wcscat_s result is returned unchanged,
    /// with zero meaning success.
    /// </summary>
    internal static unsafe int CopyPathToBuffer(a.jb* _Dest, char* _Source)
    {
        return wcscat_s((char*)_Dest, 260uL, _Source);
    }

    /// <summary>
    /// The key is the first two bytes of the item, read as a ushort.
    /// </summary>
    internal static unsafe ushort ReadEdgeItemKey(EdgeItem* t)
    {
        return *(ushort*)t;
    }

    /// <summary>
    /// The key is the first eight bytes of the item, read as a ulong.
    /// </summary>
    internal static unsafe ulong ReadResItemKey(ResItem64* t)
    {
        return *(ulong*)t;
    }

    /// <summary>
    /// The first eight bytes at t hold a base address, and items are 28 bytes apart. Example: _Pos
    /// 3 gives base plus 84. _Pos is not checked against any length.
    /// </summary>
    internal static unsafe EdgeItem* GetEdgeItemAt(std.ch* t, ulong _Pos)
    {
        return (EdgeItem*)(*(long*)t + (long)(_Pos * 28));
    }

    /// <summary>
    /// Same layout with an 80-byte stride. Example: _Pos 2 gives base plus 160. _Pos is not checked
    /// against any length.
    /// </summary>
    internal static unsafe ResItem64* GetResItemAt(std.ci* t, ulong _Pos)
    {
        return (ResItem64*)(*(long*)t + (long)(_Pos * 80));
    }
}
