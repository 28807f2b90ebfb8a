/*
 * Low-level helpers that work on native memory read at fixed byte offsets. They cover small
 * records copied field by field, growable vectors held as begin, end and capacity-end pointers,
 * and wide strings that keep their characters either inline or in a separate buffer. A second
 * group forwards calls from a native search object to a managed search object. That object is
 * reached through a GCHandle stored in the native object's first pointer-sized slot, and wide
 * strings are turned into managed strings on the way. Other GCHandle slots keep exception objects
 * reachable from native memory and let them be copied and freed. The insert helpers use the
 * reserve routines and copy routines such as CopyEdgeItem and CopyEntry, and advance the vector's
 * end pointer only after the copy returns.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module1
{
    internal static unsafe FoX.Care2.ResItem* PassResItem(FoX.Care2.ResItem* _Arg)
    {
        return _Arg;
    }
    /// <summary>
    /// Ignores r and returns null for any input.
    /// </summary>
    internal static unsafe FoX.Care2.ResItem* NullResItem(FoX.Care2.ResItem* r)
    {
        return null;
    }
    /// <summary>
    /// Has an empty body, so releasing a text item slot changes nothing.
    /// </summary>
    internal static unsafe void ReleaseTextItemSlot(FoX.Care2.TextItem** _Ptr)
    {
    }
    /// <summary>
    /// Copies the int at _Val into _Ptr when _Ptr is not null; a null destination is skipped but
    /// still counts as done. The constructed flag is set only after the copy. If the copy throws,
    /// the finally block passes the slot to Module1.delete and the exception keeps propagating. If
    /// the copy completes, nothing is freed.
    /// </summary>
    internal static unsafe void AssignIntAt(int* _Ptr, int* _Val)
    {
        int* target = _Ptr;
        void* place = (void*)_Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                *_Ptr = *_Val;
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, place);
            }
        }
    }
    /// <summary>
    /// Has an empty body; an int slot needs no cleanup here.
    /// </summary>
    internal static unsafe void ReleaseIntSlot(int* _Ptr)
    {
    }
    /// <summary>
    /// Same guarded pattern as AssignIntAt, but the copy is done by CopySearchSlot. Both pointers
    /// are reinterpreted as search slots, so the two layouts must match.
    /// </summary>
    internal static unsafe void AssignMaestroResult(FoX.Care2.MaestroSearchResult* _Ptr, FoX.Care2.MaestroSearchResult* _Val)
    {
        FoX.Care2.MaestroSearchResult* target = _Ptr;
        void* place = (void*)_Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                Module1.CopySearchSlot((std.SearchSlot*)_Ptr, (std.SearchSlot*)_Val);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, place);
            }
        }
    }
    /// <summary>
    /// Treats the cursor's first pointer-sized field as the current element and returns it; there
    /// is no null or end check.
    /// </summary>
    internal static unsafe FoX.Care2.ResItem64* ReadResItem64Value(std.IteratorCursor* r)
    {
        return *(FoX.Care2.ResItem64**)r;
    }
    /// <summary>
    /// Moves the cursor's stored pointer forward by 48 bytes in place and returns the same cursor.
    /// For example, three calls move it 144 bytes.
    /// </summary>
    internal static unsafe std.IteratorCursor* AdvanceBy48(std.IteratorCursor* r)
    {
        *(byte**)r += 48;
        return r;
    }
    /// <summary>
    /// Has an empty body; neither argument is touched.
    /// </summary>
    internal static unsafe void InitResItemSlot(std.NativeCopyStateH* r, FoX.Care2.ResItem* _Ptr)
    {
    }
    /// <summary>
    /// Copies the range holder's pointer at offset 0 into the iterator. CopyHighInt copies the
    /// pointer at offset 4, so together they give the two ends of the range.
    /// </summary>
    internal static unsafe std.PointerIterator* CopyLowInt(std.RangeHolder* r, std.PointerIterator* s)
    {
        *(FoX.Care2.ResItem**)s = *(FoX.Care2.ResItem**)r;
        return s;
    }
    internal static unsafe std.PointerIterator* CopyHighInt(std.RangeHolder* r, std.PointerIterator* s)
    {
        *(FoX.Care2.ResItem**)s = *(FoX.Care2.ResItem**)((byte*)r + 4);
        return s;
    }
    /// <summary>
    /// Nulls the pointer fields at offsets 0, 4 and 8, giving an empty triple; _Al is not read.
    /// </summary>
    internal static unsafe std.TripleHeader* ZeroInitTriple(std.TripleHeader* r, std.NativeCopyStateH* _Al)
    {
        *(FoX.Care2.ResItem**)r = null;
        *(FoX.Care2.ResItem64**)((byte*)r + 4) = null;
        *(FoX.Care2.ResItem64**)((byte*)r + 8) = null;
        return r;
    }
    internal static unsafe ulong* PassULongPtr(ulong* _Arg)
    {
        return _Arg;
    }
    internal static unsafe FoX.Care2.ResItem64** PassResItem64PtrPtr(FoX.Care2.ResItem64** _Arg)
    {
        return _Arg;
    }
    /// <summary>
    /// Copies a ResItem in two parts: the int at offset 0 and the single byte at offset 4. Other
    /// bytes of the destination stay as they were. Uses the same skip-on-null and delete-on-failure
    /// pattern as AssignIntAt.
    /// </summary>
    internal static unsafe void AssignResItemFields(std.NativeCopyStateH* _Alval, FoX.Care2.ResItem* _Pdest, FoX.Care2.ResItem* _Src)
    {
        FoX.Care2.ResItem* target = _Pdest;
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                *(int*)_Pdest = *(int*)_Src;
                *((byte*)_Pdest + 4) = *((byte*)_Src + 4);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, (void*)_Pdest);
            }
        }
    }
    /// <summary>
    /// Builds a default non-scalar iterator tag to pick the matching UninitializedCopyResItems
    /// overload. Passes the allocator state found 12 bytes into the range holder and returns what
    /// that copy returns.
    /// </summary>
    internal static unsafe FoX.Care2.ResItem* CopyRangeToResItem(std.RangeHolder* r, std.PointerIterator _First, std.PointerIterator _Last, FoX.Care2.ResItem* _Ptr)
    {
        std._Nonscalar_ptr_iterator_tag tag;
        std.PointerIterator last = _Last;
        std.PointerIterator first = _First;
        std._Nonscalar_ptr_iterator_tag emptyTag = default(std._Nonscalar_ptr_iterator_tag);
        tag = emptyTag;
        return Module1.UninitializedCopyResItems(first, last, _Ptr, (std.NativeCopyStateH*)((byte*)r + 12), tag);
    }
    internal static unsafe void ReleaseResItemSlot(FoX.Care2.ResItem* _Ptr)
    {
    }
    /// <summary>
    /// Frees r only when bit 0 of s is set: s = 1 or 3 frees it, s = 0 or 2 does not. r is returned
    /// either way, so after a freeing call the returned pointer must not be dereferenced.
    /// </summary>
    internal static unsafe void* FreeResItemIfFlagged(FoX.Care2.ResItem* r, uint s)
    {
        if ((s & 1u) != 0u)
        {
            Module1.delete((void*)r);
        }
        return r;
    }
    internal static unsafe FoX.Care2.ResItem* PassResItemPtr(FoX.Care2.ResItem* _Arg)
    {
        return _Arg;
    }
    /// <summary>
    /// Same two-part copy and failure handling as AssignResItemFields; the allocator state r is not
    /// read.
    /// </summary>
    internal static unsafe void AssignResItemPair(std.NativeCopyStateH* r, FoX.Care2.ResItem* _Ptr, FoX.Care2.ResItem* _Val)
    {
        FoX.Care2.ResItem* target = _Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                *(int*)_Ptr = *(int*)_Val;
                *((byte*)_Ptr + 4) = *((byte*)_Val + 4);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, (void*)_Ptr);
            }
        }
    }
    /// <summary>
    /// Same as CopyRangeToResItem, except that the caller passes the allocator state directly.
    /// </summary>
    internal static unsafe FoX.Care2.ResItem* CopyRangeToResItemDest(std.PointerIterator _First, std.PointerIterator _Last, FoX.Care2.ResItem* _Dest, std.NativeCopyStateH* _Al)
    {
        std._Nonscalar_ptr_iterator_tag tag;
        std._Nonscalar_ptr_iterator_tag emptyTag = default(std._Nonscalar_ptr_iterator_tag);
        tag = emptyTag;
        return Module1.UninitializedCopyResItems(_First, _Last, _Dest, _Al, tag);
    }
    internal static unsafe FoX.Care2.ResItem64* PassResItem64Ptr(FoX.Care2.ResItem64* _Arg)
    {
        return _Arg;
    }
    /// <summary>
    /// Returns a default tag without reading either argument; the tag's type alone selects the copy
    /// path.
    /// </summary>
    internal static unsafe std._Nonscalar_ptr_iterator_tag CreateIteratorTag(std.PointerIterator* r, FoX.Care2.ResItem** s)
    {
        std._Nonscalar_ptr_iterator_tag tag = default(std._Nonscalar_ptr_iterator_tag);
        return tag;
    }
    /// <summary>
    /// Same two-part ResItem copy as AssignResItemFields.
    /// </summary>
    internal static unsafe void AssignResItemPairFromSrc(std.NativeCopyStateH* _Alval, FoX.Care2.ResItem* _Pdest, FoX.Care2.ResItem* _Src)
    {
        FoX.Care2.ResItem* target = _Pdest;
        void* place = (void*)_Pdest;
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                *(int*)_Pdest = *(int*)_Src;
                *((byte*)_Pdest + 4) = *((byte*)_Src + 4);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, place);
            }
        }
    }
    /// <summary>
    /// Same two-part ResItem copy as AssignResItemFields.
    /// </summary>
    internal static unsafe void AssignResItemPairNamed(std.NativeCopyStateH* r, FoX.Care2.ResItem* _Ptr, FoX.Care2.ResItem* _Val)
    {
        FoX.Care2.ResItem* target = _Ptr;
        void* place = (void*)_Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                *(int*)_Ptr = *(int*)_Val;
                *((byte*)_Ptr + 4) = *((byte*)_Val + 4);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, place);
            }
        }
    }
    internal static unsafe FoX.Care2.ResItem* PassResItemPtrAlt(FoX.Care2.ResItem* _Arg)
    {
        return _Arg;
    }
    /// <summary>
    /// Same two-part ResItem copy as AssignResItemFields, without an allocator argument.
    /// </summary>
    internal static unsafe void AssignResItemPairSimple(FoX.Care2.ResItem* _Ptr, FoX.Care2.ResItem* _Val)
    {
        FoX.Care2.ResItem* target = _Ptr;
        void* place = (void*)_Ptr;
        bool constructed = false;
        try
        {
            if (_Ptr != null)
            {
                *(int*)_Ptr = *(int*)_Val;
                *((byte*)_Ptr + 4) = *((byte*)_Val + 4);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, place);
            }
        }
    }
    /// <summary>
    /// Calls SelectDatabase with the given name first, and only then asks the managed search object
    /// held in the handle slot for its field count.
    /// </summary>
    internal static unsafe uint GetFieldCountOfSearch(FoX.QUANODOR.mxRemoteRecordSearch* r, std.WideString* sDatabaseName)
    {
        Module1.SelectDatabase(r, sDatabaseName);
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).GetFieldCount();
    }
    /// <summary>
    /// Same order as GetFieldCountOfSearch: the database is selected before the substitution pair
    /// count is read.
    /// </summary>
    internal static unsafe uint GetSubstitutionPairCountOfSearch(FoX.QUANODOR.mxRemoteRecordSearch* r, std.WideString* sDatabaseName)
    {
        Module1.SelectDatabase(r, sDatabaseName);
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).GetSubstitutionPairCount();
    }
    /// <summary>
    /// Same order as GetFieldCountOfSearch: the database is selected before the ignore-case setting
    /// is read.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool GetIgnoreCaseOfSearch(FoX.QUANODOR.mxRemoteRecordSearch* r, std.WideString* sDatabaseName)
    {
        Module1.SelectDatabase(r, sDatabaseName);
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).GetIgnoreCase();
    }
    /// <summary>
    /// r is cast to a handle slot, so its first pointer-sized field must hold a handle whose target
    /// was set by SetSearchHandleTarget. With a null target the method call throws a
    /// NullReferenceException.
    /// </summary>
    internal static unsafe int GetHostCount2(FoX.QUANODOR.mxRemoteRecordSearch* r)
    {
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).GetHostCount();
    }
    internal static unsafe void RemoveHost2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nIndex)
    {
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).RemoveHost(nIndex);
    }
    internal static unsafe void MoveHost2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nHostIndex, int nNewIndex)
    {
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).MoveHost(nHostIndex, nNewIndex);
    }
    /// <summary>
    /// Converts the native wide string to a managed string before forwarding the hostname for the
    /// host at nIndex.
    /// </summary>
    internal static unsafe void SetHostname2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nIndex, std.WideString* sHostname)
    {
        char* text;
        // Reads the capacity at offset 20. At 8 or more the characters are in a separate buffer
        // whose pointer is at offset 0; below 8 they sit inline at the start of the object. The
        // managed string is then read up to the first null character.
        if (8u <= *(uint*)((byte*)sHostname + 20))
        {
            text = *(char**)sHostname;
        }
        else
        {
            text = (char*)sHostname;
        }
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).SetHostname(nIndex, new string(text));
    }
    internal static unsafe int GetDBPort2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nIndex)
    {
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).GetDBPort(nIndex);
    }
    internal static unsafe void SetDBPort2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nIndex, int nPort)
    {
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).SetDBPort(nIndex, nPort);
    }
    internal static unsafe void ResetHosts2(FoX.QUANODOR.mxRemoteRecordSearch* r)
    {
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).ResetHosts();
    }
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool UpdateFallBackCache2(FoX.QUANODOR.mxRemoteRecordSearch* r)
    {
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).UpdateFallBackCache();
    }
    internal static unsafe FoX.QUANODOR.eProbeResult ProbeForServer3(FoX.QUANODOR.mxRemoteRecordSearch* r)
    {
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).ProbeForServer();
    }
    /// <summary>
    /// Probes a single host by index instead of the whole host list used by ProbeForServer3.
    /// </summary>
    internal static unsafe FoX.QUANODOR.eProbeResult ProbeForServer2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nHostIndex)
    {
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).ProbeForServer(nHostIndex);
    }
    /// <summary>
    /// Uses the same inline-or-buffer choice as SetHostname2 to get the database name's characters.
    /// </summary>
    internal static unsafe FoX.QUANODOR.eProbeResult ProbeForDatabase2(FoX.QUANODOR.mxRemoteRecordSearch* r, std.WideString* sDBName)
    {
        char* text;
        if (8u <= *(uint*)((byte*)sDBName + 20))
        {
            text = *(char**)sDBName;
        }
        else
        {
            text = (char*)sDBName;
        }
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).ProbeForDatabase(new string(text));
    }
    internal static unsafe void SetScriptExecutionMode2(FoX.QUANODOR.mxRemoteRecordSearch* r, FoX.eScriptExecutionMode eMode)
    {
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).SetScriptExecutionMode(eMode);
    }
    internal static unsafe FoX.eScriptExecutionMode GetScriptExecutionMode2(FoX.QUANODOR.mxRemoteRecordSearch* r)
    {
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).GetScriptExecutionMode();
    }
    internal static unsafe FoX.QUANODOR.eDBExecutionMode GetDBMode2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nIndex)
    {
        return Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).GetDBMode(nIndex);
    }
    internal static unsafe void SetDBMode2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nIndex, FoX.QUANODOR.eDBExecutionMode eMode)
    {
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).SetDBMode(nIndex, eMode);
    }
    /// <summary>
    /// Uses the same inline-or-buffer choice as SetHostname2 for the instance name.
    /// </summary>
    internal static unsafe void SetInstanceName2(FoX.QUANODOR.mxRemoteRecordSearch* r, int nIndex, std.WideString* sInstanceName)
    {
        char* text;
        if (8u <= *(uint*)((byte*)sInstanceName + 20))
        {
            text = *(char**)sInstanceName;
        }
        else
        {
            text = (char*)sInstanceName;
        }
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).SetInstanceName(nIndex, new string(text));
    }
    /// <summary>
    /// Calls ResetHosts, exactly as ResetHosts2 does.
    /// </summary>
    internal static unsafe void ClearHosts(FoX.QUANODOR.mxRemoteRecordSearch* r)
    {
        Module1.GetSearchHandleTarget((RemoteSearchHandle*)r).ResetHosts();
    }
    /// <summary>
    /// Counts characters up to the terminating null, not including it, and passes that count to
    /// AssignWideStringCount. For example, "abc" gives 3 and an empty input gives 0.
    /// </summary>
    internal static unsafe std.WideString* AssignWideString(std.WideString* r, char* _Ptr)
    {
        char* end = _Ptr;
        while (*end != '\0')
        {
            end++;
        }
        return Module1.AssignWideStringCount(r, _Ptr, (uint)(end - _Ptr));
    }
    /// <summary>
    /// Reads the length field at offset 16; zero means empty, whatever the capacity.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsStringEmpty(std.WideString* r)
    {
        return (*(int*)((byte*)r + 16)) == 0;
    }
    /// <summary>
    /// Appends a copy of _Val to an edge vector whose begin, end and capacity-end pointers sit at
    /// offsets 0, 4 and 8, with 28-byte elements. _Val may point into the vector itself, and
    /// reserving may move the buffer, so that case is handled separately.
    /// </summary>
    internal static unsafe void InsertEdgeItem(std.EdgeVector* r, FoX.Care2.EdgeItem* _Val)
    {
        byte* oldEnd = *(byte**)((byte*)r + 4);
        // True when _Val lies in [begin, end), meaning it points at one of the vector's own
        // elements; a pointer equal to end is outside.
        bool insideVector = !((byte*)_Val >= oldEnd) && !(*(byte**)r > (byte*)_Val);
        if (insideVector)
        {
            // Saves the position as an element index before any reserve; for example, _Val at
            // begin + 56 gives index 2. The source is then recomputed from the possibly new begin,
            // so the copy does not depend on the old address.
            long index = ((byte*)_Val - *(byte**)r) / 28;
            // A full vector, where end equals capacity end, first gets room for one more element.
            if (oldEnd == *(byte**)((byte*)r + 8))
            {
                Module1.ReserveEdgeItems(r, 1u);
            }
            FoX.Care2.EdgeItem* source = (FoX.Care2.EdgeItem*)(*(byte**)r + index * 28);
            // The copy goes into the slot at the current end. End is advanced by 28 only after the
            // copy returns, so a throwing copy leaves the size unchanged.
            FoX.Care2.EdgeItem* destination = *(FoX.Care2.EdgeItem**)((byte*)r + 4);
            FoX.Care2.EdgeItem* target = destination;
            bool constructed = false;
            try
            {
                if (destination != null)
                {
                    Module1.CopyEdgeItem(destination, source);
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)destination);
                }
            }
            *(byte**)((byte*)r + 4) += 28;
        }
        else
        {
            // Here _Val is outside the vector, so its address stays valid if the buffer moves, and
            // the reserve can run before the copy.
            if (oldEnd == *(byte**)((byte*)r + 8))
            {
                Module1.ReserveEdgeItems(r, 1u);
            }
            void* destination = *(void**)((byte*)r + 4);
            FoX.Care2.EdgeItem* target = (FoX.Care2.EdgeItem*)destination;
            bool constructed = false;
            try
            {
                if (destination != null)
                {
                    Module1.CopyEdgeItem((FoX.Care2.EdgeItem*)destination, _Val);
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, destination);
                }
            }
            *(byte**)((byte*)r + 4) += 28;
        }
    }
    /// <summary>
    /// Nulls the begin, end and capacity-end pointers, so the entry holds no strings.
    /// </summary>
    internal static unsafe std.EntryRecord* ZeroInitEntry(std.EntryRecord* r)
    {
        *(std.WideString**)r = null;
        *(std.WideString**)((byte*)r + 4) = null;
        *(std.WideString**)((byte*)r + 8) = null;
        return r;
    }
    /// <summary>
    /// All the work is done by DestroyEntryRange, which frees the strings and the array and nulls
    /// the pointers.
    /// </summary>
    internal static unsafe void DestroyEntry(std.EntryRecord* r)
    {
        Module1.DestroyEntryRange(r);
    }
    /// <summary>
    /// Allocates a GCHandle with no target and stores its raw value in the slot.
    /// SetSearchHandleTarget must attach the managed search before GetSearchHandleTarget returns
    /// anything other than null. The handle keeps its target reachable until it is freed.
    /// </summary>
    [SecuritySafeCritical()]
    [System.Diagnostics.DebuggerStepThrough()]
    internal static unsafe RemoteSearchHandle* AllocateSearchHandle(RemoteSearchHandle* r)
    {
        IntPtr handle = (IntPtr)GCHandle.Alloc(null);
        *(void**)r = handle.ToPointer();
        return r;
    }
    [System.Diagnostics.DebuggerStepThrough()]
    [SecurityCritical()]
    internal static unsafe RemoteSearchHandle* SetSearchHandleTarget(RemoteSearchHandle* r, FoX.QUANODOR.mRemoteRecordSearch t)
    {
        // Rebuilds the GCHandle from the stored pointer and replaces its target; the slot keeps
        // the same handle value.
        GCHandle handle = (GCHandle)new IntPtr(*(void**)r);
        handle.Target = t;
        return r;
    }
    [SecuritySafeCritical()]
    internal static unsafe FoX.QUANODOR.mRemoteRecordSearch GetSearchHandleTarget(RemoteSearchHandle* r)
    {
        // Casts the handle's target to the managed search type. A missing target gives null, and
        // an object of another type throws InvalidCastException.
        GCHandle handle = (GCHandle)new IntPtr(*(void**)r);
        return (FoX.QUANODOR.mRemoteRecordSearch)handle.Target;
    }
    /// <summary>
    /// Allocates a handle that keeps the exception reachable from native memory until
    /// FreeExceptionHandle releases it.
    /// </summary>
    internal static unsafe GcHandleSlotA* AllocateExceptionHandle(GcHandleSlotA* r, Exception t)
    {
        IntPtr handle = (IntPtr)GCHandle.Alloc(t);
        *(void**)r = handle.ToPointer();
        return r;
    }
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe GcHandleSlotA* CopyExceptionHandle(GcHandleSlotA* s, GcHandleSlotA* r)
    {
        // Allocates a second handle to the same exception instead of sharing the handle value. The
        // source and destination slots can then each be freed once without affecting each other.
        GCHandle source = (GCHandle)new IntPtr(*(void**)r);
        IntPtr handle = (IntPtr)GCHandle.Alloc(source.Target);
        *(void**)s = handle.ToPointer();
        return s;
    }
    [SecurityCritical()]
    [System.Diagnostics.DebuggerStepThrough()]
    internal static unsafe void FreeExceptionHandle(GcHandleSlotA* r)
    {
        // Frees the handle and nulls the slot. Each allocated handle must be freed exactly once,
        // and the slot must not be read as a handle afterwards.
        GCHandle handle = (GCHandle)new IntPtr(*(void**)r);
        handle.Free();
        *(void**)r = null;
    }
    [SecuritySafeCritical()]
    internal static unsafe Exception GetExceptionTarget(GcHandleSlotA* r)
    {
        GCHandle handle = (GCHandle)new IntPtr(*(void**)r);
        return (Exception)handle.Target;
    }
    /// <summary>
    /// Same scheme as AllocateExceptionHandle for an EndpointNotFoundException.
    /// </summary>
    internal static unsafe GcHandleSlotB* AllocateEndpointHandle(GcHandleSlotB* r, System.ServiceModel.EndpointNotFoundException t)
    {
        IntPtr handle = (IntPtr)GCHandle.Alloc(t);
        *(void**)r = handle.ToPointer();
        return r;
    }
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe GcHandleSlotB* CopyEndpointHandle(GcHandleSlotB* s, GcHandleSlotB* r)
    {
        // Like CopyExceptionHandle, gives the destination its own handle to the same exception.
        GCHandle source = (GCHandle)new IntPtr(*(void**)r);
        IntPtr handle = (IntPtr)GCHandle.Alloc(source.Target);
        *(void**)s = handle.ToPointer();
        return s;
    }
    [SecurityCritical()]
    [System.Diagnostics.DebuggerStepThrough()]
    internal static unsafe void FreeEndpointHandle(GcHandleSlotB* r)
    {
        // Frees the handle and nulls the slot, exactly as FreeExceptionHandle does.
        GCHandle handle = (GCHandle)new IntPtr(*(void**)r);
        handle.Free();
        *(void**)r = null;
    }
    [SecuritySafeCritical()]
    internal static unsafe System.ServiceModel.EndpointNotFoundException GetEndpointTarget(GcHandleSlotB* r)
    {
        GCHandle handle = (GCHandle)new IntPtr(*(void**)r);
        return (System.ServiceModel.EndpointNotFoundException)handle.Target;
    }
    /// <summary>
    /// Does the same as GetEndpointTarget.
    /// </summary>
    [SecuritySafeCritical()]
    internal static unsafe System.ServiceModel.EndpointNotFoundException GetEndpointException(GcHandleSlotB* r)
    {
        GCHandle handle = (GCHandle)new IntPtr(*(void**)r);
        return (System.ServiceModel.EndpointNotFoundException)handle.Target;
    }
    /// <summary>
    /// Frees the buffer only when begin is non-null, after calling ReleaseContainerBase. All three
    /// pointers are nulled in every case, so a second call finds begin null and only clears the
    /// fields again.
    /// </summary>
    internal static unsafe void ReleaseULongVector(std.ULongVector* r)
    {
        if ((*(ulong**)r) != null)
        {
            Module1.ReleaseContainerBase((std._Container_base0*)r);
            Module1.delete(*(void**)r);
        }
        *(ulong**)r = null;
        *(ulong**)((byte*)r + 4) = null;
        *(ulong**)((byte*)r + 8) = null;
    }
    internal static unsafe uint CountULongEntries(std.ULongVector* r)
    {
        // Byte distance from begin to end divided by 8; for example, 40 bytes gives 5 entries.
        return (uint)((*(byte**)((byte*)r + 4) - *(byte**)r) >> 3);
    }
    internal static unsafe ulong* ULongAtPosition(std.ULongVector* r, uint _Pos)
    {
        // Returns begin + _Pos * 8 without a range check. _Pos must be below CountULongEntries for
        // the result to point at a stored value.
        return (ulong*)(*(byte**)r + _Pos * 8u);
    }
    /// <summary>
    /// Same append logic as InsertEdgeItem, for 4-byte field-type values copied as a single int.
    /// </summary>
    internal static unsafe void InsertFieldTypeValue(std.FieldTypeVector* r, FoX.eDatabaseFieldType* _Val)
    {
        byte* oldEnd = *(byte**)((byte*)r + 4);
        bool insideVector = !((byte*)_Val >= oldEnd) && !(*(byte**)r > (byte*)_Val);
        if (insideVector)
        {
            // The index is taken with a shift by 2 before any reserve; for example, _Val at begin
            // + 12 gives index 3.
            long index = ((byte*)_Val - *(byte**)r) >> 2;
            if (oldEnd == *(byte**)((byte*)r + 8))
            {
                Module1.ReserveFieldTypes(r, 1u);
            }
            FoX.eDatabaseFieldType* source = (FoX.eDatabaseFieldType*)(*(byte**)r + index * 4);
            FoX.eDatabaseFieldType* destination = *(FoX.eDatabaseFieldType**)((byte*)r + 4);
            FoX.eDatabaseFieldType* target = destination;
            bool constructed = false;
            try
            {
                if (destination != null)
                {
                    *(int*)destination = *(int*)source;
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)destination);
                }
            }
            *(byte**)((byte*)r + 4) += 4;
        }
        else
        {
            if (oldEnd == *(byte**)((byte*)r + 8))
            {
                Module1.ReserveFieldTypes(r, 1u);
            }
            FoX.eDatabaseFieldType* destination = *(FoX.eDatabaseFieldType**)((byte*)r + 4);
            FoX.eDatabaseFieldType* target = destination;
            bool constructed = false;
            try
            {
                if (destination != null)
                {
                    *(int*)destination = *(int*)_Val;
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)destination);
                }
            }
            *(byte**)((byte*)r + 4) += 4;
        }
    }
    /// <summary>
    /// Same append logic as InsertEdgeItem, for 16-byte entries built at the end slot by CopyEntry.
    /// </summary>
    internal static unsafe void InsertEntryValue(std.EntryVector* r, std.EntryRecord* _Val)
    {
        byte* oldEnd = *(byte**)((byte*)r + 4);
        bool insideVector = !((byte*)_Val >= oldEnd) && !(*(byte**)r > (byte*)_Val);
        if (insideVector)
        {
            // A shift by 4 turns the byte offset into an entry index, taken before any reserve;
            // for example, begin + 32 gives index 2.
            long index = ((byte*)_Val - *(byte**)r) >> 4;
            if (oldEnd == *(byte**)((byte*)r + 8))
            {
                Module1.ReserveEntries(r, 1u);
            }
            std.EntryRecord* source = (std.EntryRecord*)(*(byte**)r + index * 16);
            std.EntryRecord* destination = *(std.EntryRecord**)((byte*)r + 4);
            std.EntryRecord* target = destination;
            bool constructed = false;
            try
            {
                if (destination != null)
                {
                    Module1.CopyEntry(destination, source);
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, (void*)destination);
                }
            }
            *(byte**)((byte*)r + 4) += 16;
        }
        else
        {
            if (oldEnd == *(byte**)((byte*)r + 8))
            {
                Module1.ReserveEntries(r, 1u);
            }
            void* destination = *(void**)((byte*)r + 4);
            std.EntryRecord* target = (std.EntryRecord*)destination;
            bool constructed = false;
            try
            {
                if (destination != null)
                {
                    Module1.CopyEntry((std.EntryRecord*)destination, _Val);
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    Module1.delete((void*)target, destination);
                }
            }
            *(byte**)((byte*)r + 4) += 16;
        }
    }
    /// <summary>
    /// Treats the record as begin, end and capacity-end pointers over 28-byte wide strings. Strings
    /// with a separate buffer have it deleted, and each string is reset to capacity 7, length 0 and
    /// a null first character. The array is then deleted and the three pointers nulled; a record
    /// whose begin is null is only nulled.
    /// </summary>
    internal static unsafe void DestroyEntryRange(std.EntryRecord* r)
    {
        if ((*(std.WideString**)r) != null)
        {
            Module1.ReleaseContainerBase((std._Container_base0*)r);
            std.WideString* element;
            std.WideString* end = *(std.WideString**)((byte*)r + 4);
            element = (*(std.WideString**)r);
            while (element != end)
            {
                // Below a capacity of 8 the characters are inline, so there is no separate buffer
                // to delete.
                if ((*(uint*)((byte*)element + 20)) >= 8u)
                {
                    Module1.delete(*(void**)element);
                }
                *(int*)((byte*)element + 20) = 7;
                *(int*)((byte*)element + 16) = 0;
                *(short*)element = 0;
                element = (std.WideString*)((byte*)element + 28);
            }
            Module1.delete(*(void**)r);
        }
        *(std.WideString**)r = null;
        *(std.WideString**)((byte*)r + 4) = null;
        *(std.WideString**)((byte*)r + 8) = null;
    }
    /// <summary>
    /// Nulls the three pointers; _Al is not read.
    /// </summary>
    internal static unsafe std.AllocatorBuffer* InitAllocatorBuffer(std.AllocatorBuffer* r, std.AllocatorTag* _Al)
    {
        *(FoX.eDatabaseFieldType**)r = null;
        *(FoX.eDatabaseFieldType**)((byte*)r + 4) = null;
        *(FoX.eDatabaseFieldType**)((byte*)r + 8) = null;
        return r;
    }
    internal static unsafe void ReleaseAllocatorBuffer(std.AllocatorBuffer* r)
    {
    }
    internal static unsafe std.AllocatorTag* PassAllocatorTag(std.AllocatorTag* r)
    {
        return r;
    }
    /// <summary>
    /// Returns r and ignores s.
    /// </summary>
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe std.AllocatorTag* PassAllocatorTag(std.AllocatorTag* r, std.AllocatorTag* s)
    {
        return r;
    }
    /// <summary>
    /// Same as ReleaseULongVector.
    /// </summary>
    internal static unsafe void ReleaseULongVectorAlt(std.ULongVector* r)
    {
        if ((*(ulong**)r) != null)
        {
            Module1.ReleaseContainerBase((std._Container_base0*)r);
            Module1.delete(*(void**)r);
        }
        *(ulong**)r = null;
        *(ulong**)((byte*)r + 4) = null;
        *(ulong**)((byte*)r + 8) = null;
    }
    internal static unsafe void ReleaseULongBuffer(std.ULongBuffer* r)
    {
    }
    /// <summary>
    /// Copies the vector's begin pointer into the iterator; CopyFieldIteratorLast copies the end
    /// pointer at offset 4.
    /// </summary>
    internal static unsafe std.FieldTypeIterator* CopyFieldIteratorFirst(std.FieldTypeVector* r, std.FieldTypeIterator* s)
    {
        *(FoX.eDatabaseFieldType**)s = *(FoX.eDatabaseFieldType**)r;
        return s;
    }
    internal static unsafe std.FieldTypeIterator* CopyFieldIteratorLast(std.FieldTypeVector* r, std.FieldTypeIterator* s)
    {
        *(FoX.eDatabaseFieldType**)s = *(FoX.eDatabaseFieldType**)((byte*)r + 4);
        return s;
    }
    /// <summary>
    /// True only for pointers in [begin, end); a pointer equal to end is outside.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsInFieldTypeRange(std.FieldTypeVector* r, FoX.eDatabaseFieldType* _Ptr)
    {
        return !((byte*)_Ptr >= *(byte**)((byte*)r + 4)) && !(*(byte**)r > (byte*)_Ptr);
    }
    internal static unsafe void NoOpFieldTypeRange(std.FieldTypeVector* r, FoX.eDatabaseFieldType* s, FoX.eDatabaseFieldType* t)
    {
    }
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsInEntryRange(std.EntryVector* r, std.EntryRecord* _Ptr)
    {
        return !((byte*)_Ptr >= *(byte**)((byte*)r + 4)) && !(*(byte**)r > (byte*)_Ptr);
    }
    internal static unsafe void NoOpEntryRange(std.EntryVector* r, std.EntryRecord* s, std.EntryRecord* t)
    {
    }
    internal static unsafe void NoOpULongRange(std.ULongVector* r, ulong* _First, ulong* _Last)
    {
    }
    internal static unsafe void FreeULongBlock(std.ULongAllocator* r, ulong* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }
    /// <summary>
    /// Capacity counted in 4-byte values; for example, 32 bytes between begin and capacity end
    /// gives 8.
    /// </summary>
    internal static unsafe uint CountFieldTypeCapacity(std.FieldTypeVector* r)
    {
        return (uint)((*(byte**)((byte*)r + 8) - *(byte**)r) >> 2);
    }
    /// <summary>
    /// Size counted in 4-byte values, from begin to end.
    /// </summary>
    internal static unsafe uint CountFieldTypeSize(std.FieldTypeVector* r)
    {
        return (uint)((*(byte**)((byte*)r + 4) - *(byte**)r) >> 2);
    }
    /// <summary>
    /// Returns a fixed limit for any r; GrowFieldTypeCapacity checks against the same number.
    /// </summary>
    internal static unsafe uint MaxFieldTypeSize(std.FieldTypeVector* r)
    {
        return 1073741823u;
    }
    internal static unsafe void NoOpFieldTypeRangeAlt(std.FieldTypeVector* r, FoX.eDatabaseFieldType* _First, FoX.eDatabaseFieldType* _Last)
    {
    }
    /// <summary>
    /// Proposes a new capacity grown by half. For example, capacity 10 gives 15, and a request of
    /// 20 raises the result to 20. If the growth would pass the 1073741823 limit, it becomes 0 and
    /// the result is just _Count.
    /// </summary>
    internal static unsafe uint GrowFieldTypeCapacity(std.FieldTypeVector* r, uint _Count)
    {
        uint grown;
        uint capacity = (uint)((*(byte**)((byte*)r + 8) - *(byte**)r) >> 2);
        uint half = capacity >> 1;
        // Comparing the limit minus half against capacity avoids computing half + capacity, which
        // could overflow a uint.
        if ((1073741823u - half) < capacity)
        {
            grown = 0;
        }
        else
        {
            grown = half + capacity;
        }
        uint result = grown;
        if (grown < _Count)
        {
            result = _Count;
        }
        return result;
    }
    /// <summary>
    /// Capacity counted in 16-byte entries; for example, 64 bytes gives 4.
    /// </summary>
    internal static unsafe uint CountEntryCapacity(std.EntryVector* r)
    {
        return (uint)((*(byte**)((byte*)r + 8) - *(byte**)r) >> 4);
    }
    internal static unsafe uint CountEntrySize(std.EntryVector* r)
    {
        return (uint)((*(byte**)((byte*)r + 4) - *(byte**)r) >> 4);
    }
    internal static unsafe uint MaxEntrySize(std.EntryVector* r)
    {
        return 268435455u;
    }
    /// <summary>
    /// Same growth rule as GrowFieldTypeCapacity, with a limit of 268435455. For example, capacity
    /// 4 gives 6, and a request of 9 gives 9.
    /// </summary>
    internal static unsafe uint GrowEntryCapacity(std.EntryVector* r, uint _Count)
    {
        uint grown;
        uint capacity = (uint)((*(byte**)((byte*)r + 8) - *(byte**)r) >> 4);
        uint half = capacity >> 1;
        if ((268435455u - half) < capacity)
        {
            grown = 0;
        }
        else
        {
            grown = half + capacity;
        }
        uint result = grown;
        if (grown < _Count)
        {
            result = _Count;
        }
        return result;
    }
    /// <summary>
    /// Stores _Parg as the iterator's position; _Pvector is not read.
    /// </summary>
    internal static unsafe std.FieldTypeIterator* InitFieldTypeIterator(std.FieldTypeIterator* r, FoX.eDatabaseFieldType* _Parg, std._Container_base0* _Pvector)
    {
        *(FoX.eDatabaseFieldType**)r = _Parg;
        return r;
    }
    /// <summary>
    /// Iterators differ exactly when their stored pointers differ.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsNotEqualIterator(std.ConstFieldIterator* r, std.ConstFieldIterator* _Right)
    {
        return (*(FoX.eDatabaseFieldType**)r) != (*(FoX.eDatabaseFieldType**)_Right);
    }
    /// <summary>
    /// Deletes the block; the count argument is ignored.
    /// </summary>
    internal static unsafe void FreeFieldTypeBlock(std.FieldTypeAllocator* r, FoX.eDatabaseFieldType* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }
    /// <summary>
    /// Delegates to AllocateFieldTypes, passing _Count and a null typed pointer.
    /// </summary>
    internal static unsafe FoX.eDatabaseFieldType* AllocateFieldTypeBlock(std.FieldTypeAllocator* r, uint _Count)
    {
        return Module1.AllocateFieldTypes(_Count, (FoX.eDatabaseFieldType*)null);
    }
    internal static unsafe uint MaxFieldTypeAllocSize(std.FieldTypeAllocator* r)
    {
        return 1073741823u;
    }
    /// <summary>
    /// Runs DestroyEntryRange on each 16-byte entry from _First up to but not including _Last; the
    /// block that holds the entries is not freed. Equal pointers do nothing.
    /// </summary>
    internal static unsafe void DestroyEntryRangeNoFree(std.EntryVector* r, std.EntryRecord* _First, std.EntryRecord* _Last)
    {
        std.EntryRecord* entry = _First;
        while (entry != _Last)
        {
            Module1.DestroyEntryRange(entry);
            entry = (std.EntryRecord*)((byte*)entry + 16);
        }
    }
    /// <summary>
    /// Deletes the block; the count argument is ignored.
    /// </summary>
    internal static unsafe void FreeEntryBlock(std.EntryAllocator* r, std.EntryRecord* _Ptr, uint __unnamed001)
    {
        Module1.delete((void*)_Ptr);
    }
    internal static unsafe std.EntryRecord* AllocateEntryBlock(std.EntryAllocator* r, uint _Count)
    {
        return Module1.AllocateEntries(_Count, (std.EntryRecord*)null);
    }
    internal static unsafe uint MaxEntryAllocSize(std.EntryAllocator* r)
    {
        return 268435455u;
    }
    /// <summary>
    /// Same as InitFieldTypeIterator: only _Parg is stored.
    /// </summary>
    internal static unsafe std.ConstFieldIterator* InitConstFieldIterator(std.ConstFieldIterator* r, FoX.eDatabaseFieldType* _Parg, std._Container_base0* _Pvector)
    {
        *(FoX.eDatabaseFieldType**)r = _Parg;
        return r;
    }
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool IsEqualIterator(std.ConstFieldIterator* r, std.ConstFieldIterator* _Right)
    {
        return (*(FoX.eDatabaseFieldType**)r) == (*(FoX.eDatabaseFieldType**)_Right);
    }
    internal static unsafe void NoOpConstIterator(std.ConstFieldIterator* r, std.ConstFieldIterator* s)
    {
    }
    internal static unsafe FoX.Care2.EdgeItem* PassEdgeItemPtr(FoX.Care2.EdgeItem* _Val)
    {
        return _Val;
    }
    /// <summary>
    /// Copy-builds an edge item at _Pdest with CopyEdgeItem, skipping a null destination. If the
    /// copy throws, the slot goes to Module1.delete.
    /// </summary>
    internal static unsafe void AssignEdgeItem(std.NativeCopyStateC* _Alval, FoX.Care2.EdgeItem* _Pdest, FoX.Care2.EdgeItem* _Src)
    {
        FoX.Care2.EdgeItem* target = _Pdest;
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                Module1.CopyEdgeItem(_Pdest, _Src);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, (void*)_Pdest);
            }
        }
    }
    /// <summary>
    /// Same as AssignEdgeItem.
    /// </summary>
    internal static unsafe void AssignEdgeItemFromSrc(std.NativeCopyStateC* _Alval, FoX.Care2.EdgeItem* _Pdest, FoX.Care2.EdgeItem* _Src)
    {
        FoX.Care2.EdgeItem* target = _Pdest;
        void* place = (void*)_Pdest;
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                Module1.CopyEdgeItem(_Pdest, _Src);
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, place);
            }
        }
    }
    internal static unsafe FoX.eDatabaseFieldType* PassFieldTypePtr(FoX.eDatabaseFieldType* _Val)
    {
        return _Val;
    }
    internal static unsafe FoX.eDatabaseFieldType* PassFieldTypePtrAlt(FoX.eDatabaseFieldType* _Arg)
    {
        return _Arg;
    }
    /// <summary>
    /// Copies the 4-byte field-type value, skipping a null destination, with the same failure
    /// handling as AssignIntAt.
    /// </summary>
    internal static unsafe void AssignFieldTypeSlot(std.FieldTypeAllocator* _Alval, FoX.eDatabaseFieldType* _Pdest, FoX.eDatabaseFieldType* _Src)
    {
        FoX.eDatabaseFieldType* target = _Pdest;
        bool constructed = false;
        try
        {
            if (_Pdest != null)
            {
                *(int*)_Pdest = *(int*)_Src;
            }
            constructed = true;
        }
        finally
        {
            if (!constructed)
            {
                Module1.delete((void*)target, (void*)_Pdest);
            }
        }
    }
    internal static unsafe std.EntryRecord* PassEntryPtr(std.EntryRecord* _Val)
    {
        return _Val;
    }
}
