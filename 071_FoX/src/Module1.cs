using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using FoX;
using Galtarix.QUANODOR;
using std;

internal partial class Module1
{
	/// <summary>
	/// The query keeps its field list as a native vector whose first and last pointers sit at
	/// offsets 136 and 140. Entries are 2 bytes wide, so a 10-byte span gives 5 fields. All the
	/// pointer arithmetic in this class casts addresses to int, so it only holds in a 32-bit
	/// process.
	/// </summary>
	internal unsafe static uint CountFields(CareQuery* h)
	{
		return (uint)(*(int*)((byte*)h + 136 + 4) - *(int*)((byte*)h + 136) >> 1);
	}

	internal unsafe static void SetQueryType(CareQuery* h, eQueryType queryType)
	{
		*(int*)((byte*)h + 100) = (int)queryType;
	}

	internal unsafe static eQueryType GetQueryType(CareQuery* h)
	{
		return (eQueryType)(*(int*)((byte*)h + 100));
	}

	/// <summary>
	/// This reads the same 2-byte-per-field table at offset 4296 that GetFieldPercent reads. Here
	/// the raw value is returned unscaled.
	/// </summary>
	internal unsafe static short GetFieldShort(CareQuery* h, ushort which)
	{
		return *(short*)((byte*)h + which * 2 + 4296);
	}

	internal unsafe static float GetFieldFloat(CareQuery* h, uint fieldID)
	{
		// The weights are 4-byte floats starting at offset 200. For example, fieldID 3 reads the
		// float at offset 212. No bounds check is made, so fieldID must be a valid field index.
		return *(float*)((byte*)h + (int)(fieldID * 4u) + 200);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsCompleted(CareQuery* h)
	{
		// Offsets 6344 and 6345 are single-byte flags. Any nonzero byte counts as set.
		return *((byte*)h + 6344) != 0;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsCancelled(CareQuery* h)
	{
		return *((byte*)h + 6345) != 0;
	}

	internal unsafe static float GetFieldPercent(CareQuery* h, uint fieldID)
	{
		// The stored short is a percentage times 100. A raw value of 75 yields 0.75, and 100
		// yields 1.0.
		return (float)(*(short*)((byte*)h + (int)(fieldID * 2u) + 4296) / 100.0);
	}

	internal unsafe static uint CountRecords(CareQuery* h)
	{
		// The record vector's pointers sit at offsets 104 and 108, and each record is 28 bytes. An
		// 84-byte span gives 3 records.
		return (uint)((*(int*)((byte*)h + 104 + 4) - *(int*)((byte*)h + 104)) / 28);
	}

	internal unsafe static Care2.ResultsStore* GetResultsStore(CareQuery* h)
	{
		// The store pointer is held as a 32-bit value at offset 84 and is returned as is. It can
		// be null.
		return (Care2.ResultsStore*)(*(int*)((byte*)h + 84));
	}

	internal unsafe static Care2.eMergeOp GetMergeOp(CareQuery* h)
	{
		return (Care2.eMergeOp)(*(int*)((byte*)h + 88));
	}

	internal unsafe static float GetMergeThreshold(CareQuery* h)
	{
		return *(float*)((byte*)h + 92);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsMergeEnabled(CareQuery* h)
	{
		return *((byte*)h + 96) != 0;
	}

	internal unsafe static void SetMergeEnabled(CareQuery* h, [MarshalAs(UnmanagedType.U1)] bool bNewVal)
	{
		*(bool*)((byte*)h + 96) = bNewVal;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsFuzzyEnabled(CareQuery* h)
	{
		return *((byte*)h + 97) != 0;
	}

	internal unsafe static void SetFuzzyEnabled(CareQuery* h, [MarshalAs(UnmanagedType.U1)] bool bNewVal)
	{
		*(bool*)((byte*)h + 97) = bNewVal;
	}

	/// <summary>
	/// Each engine string type maps one-to-one onto the service's type of the same name.
	/// </summary>
	internal static SearchStringType ToSearchStringType(Care2.eStrType foxStringType)
	{
		switch (foxStringType)
		{
		case Care2.eStrType.VOID:
			return SearchStringType.SS_VOID;
		case Care2.eStrType.SAME:
			return SearchStringType.SS_SAME;
		case Care2.eStrType.NON_SENSE:
			return SearchStringType.SS_NON_SENSE;
		case Care2.eStrType.WORD:
			return SearchStringType.SS_WORD;
		case Care2.eStrType.SPACE:
			return SearchStringType.SS_SPACE;
		case Care2.eStrType.SPACEP:
			return SearchStringType.SS_SPACEP;
		case Care2.eStrType.STD_CLOSE:
			return SearchStringType.SS_STD_CLOSE;
		case Care2.eStrType.INITIALCAP:
			return SearchStringType.SS_INITIALCAP;
		case Care2.eStrType.INITIALCAPD:
			return SearchStringType.SS_INITIALCAPD;
		case Care2.eStrType.CAPWORD:
			return SearchStringType.SS_CAPWORD;
		case Care2.eStrType.CAPWORDD:
			return SearchStringType.SS_CAPWORDD;
		case Care2.eStrType.INFOWORD:
			return SearchStringType.SS_INFOWORD;
		case Care2.eStrType.SHIP:
			return SearchStringType.SS_SHIP;
		case Care2.eStrType.CLOSE:
			return SearchStringType.SS_CLOSE;
		case Care2.eStrType.INVOICE:
			return SearchStringType.SS_INVOICE;
		default:
			// Any engine code without a mapping throws rather than falling back to a default. A
			// new engine type needs a case added here first.
			throw new NotSupportedException(string.Format("ConvertStringType() with parameter = {0}", (int)foxStringType));
		}
	}

	/// <summary>
	/// Every native vector here is three 32-bit pointers: first element at 0, one past the last
	/// element at 4, and end of capacity at 8. All zero means an empty vector with no buffer.
	/// </summary>
	internal unsafe static std.TextItemVector* InitTextItemVector(std.TextItemVector* h)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		return h;
	}

	internal unsafe static void ReleaseTextItemVector(std.TextItemVector* h)
	{
		// A null first pointer means no buffer was ever allocated, so freeing is skipped. The
		// fields are always zeroed afterwards, which makes a second release a no-op.
		if (*(int*)h != 0)
		{
			// Outstanding iterators into this vector are orphaned before the buffer is freed.
			OrphanAll((std._Container_base0*)h);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	/// <summary>
	/// This assigns the contents of _Right to h. It takes one of three paths depending on how
	/// _Right's count compares with h's current size and capacity.
	/// </summary>
	internal unsafe static std.TextItemVector* AssignTextItemVector(std.TextItemVector* h, std.TextItemVector* _Right)
	{
		// Self-assignment is skipped. Otherwise the existing buffer could be freed, or
		// overwritten, while it is still the source.
		if (h != _Right)
		{
			OrphanAll((std._Container_base0*)h);
			int num = *(int*)((byte*)_Right + 4);
			int num2 = *(int*)_Right;
			uint num3 = (uint)(num - num2 >> 2);
			// An empty source empties h but does not free its buffer.
			if (num3 == 0u)
			{
				EraseAllTextItems(h);
			}
			else
			{
				int num4 = *(int*)h;
				int num5 = *(int*)((byte*)h + 4) - num4 >> 2;
				// The source fits within h's current size, so the elements are overwritten in
				// place and the end pointer is moved to first plus the new count. Here memmove
				// copies exactly the source's bytes.
				if (num3 <= (uint)num5)
				{
					memmove((void*)num4, (void*)num2, (uint)(num - num2 >> 2 << 2));
					*(int*)((byte*)h + 4) = (*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2) * 4 + *(int*)h;
				}
				else if (num3 <= (uint)(*(int*)((byte*)h + 8) - num4 >> 2))
				{
					Care2.TextItem** ptr = (Care2.TextItem**)(num5 * 4 + num2);
					CopyTextItems((Care2.TextItem**)num2, ptr, (Care2.TextItem**)num4);
					uint byteCount = (uint)((*(int*)((byte*)_Right + 4) - (int)ptr >> 2) * 4);
					*(int*)((byte*)h + 4) = (int)memmove((void*)(*(int*)((byte*)h + 4)), ptr, byteCount) + (int)byteCount;
				}
				else
				{
					// The source exceeds h's capacity. The old buffer is released and a new one is
					// allocated for exactly the source's count.
					if (num4 != 0)
					{
						delete((void*)num4);
					}
					uint num6 = (uint)(*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2);
					// The end pointer is only set when allocation reports success.
					if (AllocateTextItems(h, num6))
					{
						*(int*)((byte*)h + 4) = (int)UninitializedCopyTextItems(h, (Care2.TextItem**)(*(int*)_Right), (Care2.TextItem**)(*(int*)((byte*)_Right + 4)), (Care2.TextItem**)(*(int*)h));
					}
				}
			}
		}
		return h;
	}

	internal unsafe static uint CountTextItems(std.TextItemVector* h)
	{
		return (uint)(*(int*)((byte*)h + 4) - *(int*)h >> 2);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsTextItemVectorEmpty(std.TextItemVector* h)
	{
		// Empty means first equals last. This holds for both a never-allocated vector (both zero)
		// and a cleared one.
		return *(int*)h == *(int*)((byte*)h + 4);
	}

	internal unsafe static Care2.TextItem** TextItemAt(std.TextItemVector* h, uint _Pos)
	{
		// No bounds check is made. _Pos must be below CountTextItems.
		return (Care2.TextItem**)((int)(_Pos * 4u) + *(int*)h);
	}

	internal unsafe static void AppendTextItem(std.TextItemVector* h, Care2.TextItem** _Val)
	{
		// If _Val points into this vector's own storage, reserving room may move the buffer and
		// leave _Val dangling. So its index is taken first and the source is re-derived from the
		// possibly new base.
		uint last = (uint)(*(int*)((byte*)h + 4));
		if ((uint)_Val < last && (uint)(*(int*)h) <= (uint)_Val)
		{
			int index = (int)_Val - *(int*)h >> 2;
			if ((int)last == *(int*)((byte*)h + 8))
			{
				// Room is reserved only when last has reached the end of capacity.
				ReserveTextItems(h, 1u);
			}
			Care2.TextItem** source = (Care2.TextItem**)(index * 4 + *(int*)h);
			Care2.TextItem** target = (Care2.TextItem**)(*(int*)((byte*)h + 4));
			bool constructed = false;
			try
			{
				// The copy is skipped if the target slot is null.
				if (target != null)
				{
					*target = *source;
				}
				constructed = true;
			}
			finally
			{
				// The release below runs only if the copy into the slot throws. In that case the
				// end pointer is not advanced.
				if (!constructed)
				{
					delete((void*)target, (void*)target);
				}
			}
			*(int*)((byte*)h + 4) = *(int*)((byte*)h + 4) + 4;
		}
		else
		{
			if ((int)last == *(int*)((byte*)h + 8))
			{
				ReserveTextItems(h, 1u);
			}
			Care2.TextItem** target = (Care2.TextItem**)(*(int*)((byte*)h + 4));
			bool constructed = false;
			try
			{
				if (target != null)
				{
					*target = *_Val;
				}
				constructed = true;
			}
			finally
			{
				if (!constructed)
				{
					delete((void*)target, (void*)target);
				}
			}
			*(int*)((byte*)h + 4) = *(int*)((byte*)h + 4) + 4;
		}
	}

	/// <summary>
	/// This uses the same three-pointer layout as the text item vector, with 4-byte int elements.
	/// </summary>
	internal unsafe static std.IntVector* InitIntVector(std.IntVector* h)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		return h;
	}

	internal unsafe static void ReleaseIntVector(std.IntVector* h)
	{
		if (*(int*)h != 0)
		{
			OrphanAll((std._Container_base0*)h);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	/// <summary>
	/// This follows the same three-path assignment as AssignTextItemVector, with 4-byte ints.
	/// </summary>
	internal unsafe static std.IntVector* AssignIntVector(std.IntVector* h, std.IntVector* _Right)
	{
		if (h != _Right)
		{
			OrphanAll((std._Container_base0*)h);
			int num = *(int*)((byte*)_Right + 4);
			int num2 = *(int*)_Right;
			uint num3 = (uint)(num - num2 >> 2);
			if (num3 == 0u)
			{
				EraseAllInts(h);
			}
			else
			{
				int num4 = *(int*)h;
				int num5 = *(int*)((byte*)h + 4) - num4 >> 2;
				if (num3 <= (uint)num5)
				{
					memmove((void*)num4, (void*)num2, (uint)(num - num2 >> 2 << 2));
					*(int*)((byte*)h + 4) = (*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2) * 4 + *(int*)h;
				}
				else if (num3 <= (uint)(*(int*)((byte*)h + 8) - num4 >> 2))
				{
					int* ptr = (int*)(num5 * 4 + num2);
					CopyInts((int*)num2, ptr, (int*)num4);
					uint byteCount = (uint)((*(int*)((byte*)_Right + 4) - (int)ptr >> 2) * 4);
					*(int*)((byte*)h + 4) = (int)memmove((void*)(*(int*)((byte*)h + 4)), ptr, byteCount) + (int)byteCount;
				}
				else
				{
					if (num4 != 0)
					{
						delete((void*)num4);
					}
					uint num6 = (uint)(*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2);
					if (AllocateInts(h, num6))
					{
						*(int*)((byte*)h + 4) = (int)UninitializedCopyInts(h, (int*)(*(int*)_Right), (int*)(*(int*)((byte*)_Right + 4)), (int*)(*(int*)h));
					}
				}
			}
		}
		return h;
	}

	internal unsafe static uint CountInts(std.IntVector* h)
	{
		return (uint)(*(int*)((byte*)h + 4) - *(int*)h >> 2);
	}

	internal unsafe static std.EdgeVector* InitEdgeVector(std.EdgeVector* h)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		return h;
	}

	internal unsafe static void ReleaseEdgeVector(std.EdgeVector* h)
	{
		if (*(int*)h != 0)
		{
			OrphanAll((std._Container_base0*)h);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	/// <summary>
	/// Iterator bookkeeping is swapped first, then the first, last and capacity pointers are
	/// exchanged pairwise. No elements are copied and nothing is allocated.
	/// </summary>
	internal unsafe static void SwapEdgeVectors(std.EdgeVector* h, std.EdgeVector* _Right)
	{
		// Swapping a vector with itself does nothing.
		if (h != _Right)
		{
			SwapAll((std._Container_base0*)h, (std._Container_base0*)_Right);
			Care2.EdgeItem* ptr = (Care2.EdgeItem*)(*(int*)h);
			*(int*)h = *(int*)_Right;
			*(int*)_Right = (int)ptr;
			Care2.EdgeItem* ptr2 = (Care2.EdgeItem*)(*(int*)((byte*)h + 4));
			*(int*)((byte*)h + 4) = *(int*)((byte*)_Right + 4);
			*(int*)((byte*)_Right + 4) = (int)ptr2;
			Care2.EdgeItem* ptr3 = (Care2.EdgeItem*)(*(int*)((byte*)h + 8));
			*(int*)((byte*)h + 8) = *(int*)((byte*)_Right + 8);
			*(int*)((byte*)_Right + 8) = (int)ptr3;
		}
	}

	internal unsafe static void ReleaseResultItemVector(std.ResultItemVector* h)
	{
		// All cleanup for result vectors is delegated to TidyResultItems.
		TidyResultItems(h);
	}

	internal unsafe static std.ResultItemIterator* GetFirstResultItem(std.ResultItemVector* h, std.ResultItemIterator* r)
	{
		*(int*)r = *(int*)h;
		return r;
	}

	internal unsafe static std.ResultItemIterator* GetEndResultItem(std.ResultItemVector* h, std.ResultItemIterator* r)
	{
		*(int*)r = *(int*)((byte*)h + 4);
		return r;
	}

	internal unsafe static uint CountResultItems(std.ResultItemVector* h)
	{
		// Result items are 48 bytes each, so a 96-byte span holds 2.
		return (uint)((*(int*)((byte*)h + 4) - *(int*)h) / 48);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsResultItemVectorEmpty(std.ResultItemVector* h)
	{
		return *(int*)h == *(int*)((byte*)h + 4);
	}

	internal unsafe static Care2.ResItem64* ResultItemAt(std.ResultItemVector* h, uint _Pos)
	{
		return (Care2.ResItem64*)((int)(_Pos * 48u) + *(int*)h);
	}

	internal unsafe static void AppendResultItem(std.ResultItemVector* h, Care2.ResItem64* _Val)
	{
		uint last = (uint)(*(int*)((byte*)h + 4));
		// As in AppendTextItem, an element taken from this same vector is located by index. A
		// reserve could otherwise invalidate _Val.
		if ((uint)_Val < last && (uint)(*(int*)h) <= (uint)_Val)
		{
			int index = ((int)_Val - *(int*)h) / 48;
			if ((int)last == *(int*)((byte*)h + 8))
			{
				ReserveResultItems(h, 1u);
			}
			Care2.ResItem64* source = (Care2.ResItem64*)(index * 48 + *(int*)h);
			Care2.ResItem64* target = (Care2.ResItem64*)(*(int*)((byte*)h + 4));
			bool constructed = false;
			try
			{
				if (target != null)
				{
					// Result items are copy-constructed rather than copied bitwise.
					CopyConstructResultItem(target, source);
				}
				constructed = true;
			}
			finally
			{
				if (!constructed)
				{
					delete((void*)target, (void*)target);
				}
			}
			*(int*)((byte*)h + 4) = *(int*)((byte*)h + 4) + 48;
		}
		else
		{
			if ((int)last == *(int*)((byte*)h + 8))
			{
				ReserveResultItems(h, 1u);
			}
			Care2.ResItem64* target = (Care2.ResItem64*)(*(int*)((byte*)h + 4));
			bool constructed = false;
			try
			{
				if (target != null)
				{
					CopyConstructResultItem(target, _Val);
				}
				constructed = true;
			}
			finally
			{
				if (!constructed)
				{
					delete((void*)target, (void*)target);
				}
			}
			*(int*)((byte*)h + 4) = *(int*)((byte*)h + 4) + 48;
		}
	}

	/// <summary>
	/// Full result items are 12 bytes each.
	/// </summary>
	internal unsafe static std.FullResultVector* InitFullResultVector(std.FullResultVector* h)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		return h;
	}

	internal unsafe static void ReleaseFullResultVector(std.FullResultVector* h)
	{
		if (*(int*)h != 0)
		{
			OrphanAll((std._Container_base0*)h);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	internal unsafe static std.FullResultVector* AssignFullResultVector(std.FullResultVector* h, std.FullResultVector* _Right)
	{
		if (h != _Right)
		{
			OrphanAll((std._Container_base0*)h);
			int num = *(int*)((byte*)_Right + 4);
			int num2 = *(int*)_Right;
			// A 36-byte span holds 3 items.
			uint num3 = (uint)((num - num2) / 12);
			if (num3 == 0u)
			{
				EraseAllFullResults(h);
			}
			else
			{
				int num4 = *(int*)h;
				int num5 = (*(int*)((byte*)h + 4) - num4) / 12;
				if (num3 <= (uint)num5)
				{
					// Unlike the scalar vectors, full results are copied element by element, not
					// with memmove.
					CopyFullResults((Care2.FullResItem*)num2, (Care2.FullResItem*)num, (Care2.FullResItem*)num4);
					*(int*)((byte*)h + 4) = (*(int*)((byte*)_Right + 4) - *(int*)_Right) / 12 * 12 + *(int*)h;
				}
				else if (num3 <= (uint)((*(int*)((byte*)h + 8) - num4) / 12))
				{
					// ptr marks the first source element beyond h's current size. Everything from
					// ptr to the source's end is constructed into h's uninitialized tail.
					Care2.FullResItem* ptr = (Care2.FullResItem*)(num5 * 12 + num2);
					CopyFullResults((Care2.FullResItem*)num2, ptr, (Care2.FullResItem*)num4);
					*(int*)((byte*)h + 4) = (int)UninitializedCopyFullResults(h, ptr, (Care2.FullResItem*)(*(int*)((byte*)_Right + 4)), (Care2.FullResItem*)(*(int*)((byte*)h + 4)));
				}
				else
				{
					if (num4 != 0)
					{
						delete((void*)num4);
					}
					uint num7 = (uint)((*(int*)((byte*)_Right + 4) - *(int*)_Right) / 12);
					if (AllocateFullResults(h, num7))
					{
						*(int*)((byte*)h + 4) = (int)UninitializedCopyFullResults(h, (Care2.FullResItem*)(*(int*)_Right), (Care2.FullResItem*)(*(int*)((byte*)_Right + 4)), (Care2.FullResItem*)(*(int*)h));
					}
				}
			}
		}
		return h;
	}

	[SpecialName]
	internal unsafe static std.AssignableVector* AssignFromCopy(std.AssignableVector* h, std.AssignableVector* _Right)
	{
		AssignVectorBase((std.VectorBase*)h, (std.VectorBase*)_Right);
		return h;
	}

	internal unsafe static void ReleaseNonscalarVector(std.NonscalarVector* h)
	{
		if (*(int*)h != 0)
		{
			OrphanAll((std._Container_base0*)h);
			std._Nonscalar_ptr_iterator_tag _Nonscalar_ptr_iterator_tag = default(std._Nonscalar_ptr_iterator_tag);
			// The elements are destroyed through the allocator at offset 12 before the buffer is
			// freed. This vector's element type needs per-element cleanup.
			DestroyNonscalarRange(*(int*)h, *(int*)((byte*)h + 4), (std.NonscalarAllocator*)((byte*)h + 12), _Nonscalar_ptr_iterator_tag);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	internal unsafe static uint CountResultSlots(std.ResultSlotVector* h)
	{
		// Result slots are 28 bytes each.
		return (uint)((*(int*)((byte*)h + 4) - *(int*)h) / 28);
	}

	internal unsafe static std.ResultSlot* ResultSlotAt(std.ResultSlotVector* h, uint _Pos)
	{
		return (std.ResultSlot*)((int)(_Pos * 28u) + *(int*)h);
	}

	internal unsafe static void AppendResultSlot(std.ResultSlotVector* h, std.ResultSlot* _Val)
	{
		uint last = (uint)(*(int*)((byte*)h + 4));
		// When _Val lies inside this vector, it is re-derived by index after a possible reserve,
		// for the same reason as in AppendTextItem.
		if ((uint)_Val < last && (uint)(*(int*)h) <= (uint)_Val)
		{
			int index = ((int)_Val - *(int*)h) / 28;
			if ((int)last == *(int*)((byte*)h + 8))
			{
				ReserveResultSlots(h, 1u);
			}
			std.ResultSlot* source = (std.ResultSlot*)(index * 28 + *(int*)h);
			std.ResultSlot* target = (std.ResultSlot*)(*(int*)((byte*)h + 4));
			bool constructed = false;
			try
			{
				// The slot is first put into an empty-string state: capacity 7 at offset 20,
				// length 0 at offset 16, and a terminating zero character at the start. Only then
				// is the source string assigned into it.
				if (target != null)
				{
					*(int*)((byte*)target + 20) = 7;
					*(int*)((byte*)target + 16) = 0;
					*(short*)target = 0;
					// A start of 0 and a count of uint.MaxValue copy the whole source string.
					AssignWideString(target, source, 0u, uint.MaxValue);
				}
				constructed = true;
			}
			finally
			{
				if (!constructed)
				{
					delete((void*)target, (void*)target);
				}
			}
			*(int*)((byte*)h + 4) = *(int*)((byte*)h + 4) + 28;
		}
		else
		{
			if ((int)last == *(int*)((byte*)h + 8))
			{
				ReserveResultSlots(h, 1u);
			}
			std.ResultSlot* target = (std.ResultSlot*)(*(int*)((byte*)h + 4));
			bool constructed = false;
			try
			{
				if (target != null)
				{
					*(int*)((byte*)target + 20) = 7;
					*(int*)((byte*)target + 16) = 0;
					*(short*)target = 0;
					AssignWideString(target, _Val, 0u, uint.MaxValue);
				}
				constructed = true;
			}
			finally
			{
				if (!constructed)
				{
					delete((void*)target, (void*)target);
				}
			}
			*(int*)((byte*)h + 4) = *(int*)((byte*)h + 4) + 28;
		}
	}

	internal unsafe static std.UshortVector* AssignUshortVector(std.UshortVector* h, std.UshortVector* _Right)
	{
		if (h != _Right)
		{
			OrphanAll((std._Container_base0*)h);
			int num = *(int*)((byte*)_Right + 4);
			int num2 = *(int*)_Right;
			// Ushort elements are 2 bytes, hence the shifts by 1. A 10-byte span holds 5.
			uint num3 = (uint)(num - num2 >> 1);
			if (num3 == 0u)
			{
				EraseAllUshorts(h);
			}
			else
			{
				int num4 = *(int*)h;
				int num5 = *(int*)((byte*)h + 4) - num4 >> 1;
				if (num3 <= (uint)num5)
				{
					memmove((void*)num4, (void*)num2, (uint)(num - num2 >> 1 << 1));
					*(int*)((byte*)h + 4) = (*(int*)((byte*)_Right + 4) - *(int*)_Right >> 1) * 2 + *(int*)h;
				}
				else if (num3 <= (uint)(*(int*)((byte*)h + 8) - num4 >> 1))
				{
					// This is the middle path: overwrite the current size, then fill the spare
					// capacity with the rest.
					ushort* ptr = (ushort*)(num5 * 2 + num2);
					CopyUshorts((ushort*)num2, ptr, (ushort*)num4);
					uint byteCount = (uint)((*(int*)((byte*)_Right + 4) - (int)ptr >> 1) * 2);
					*(int*)((byte*)h + 4) = (int)memmove((void*)(*(int*)((byte*)h + 4)), ptr, byteCount) + (int)byteCount;
				}
				else
				{
					if (num4 != 0)
					{
						delete((void*)num4);
					}
					uint num6 = (uint)(*(int*)((byte*)_Right + 4) - *(int*)_Right >> 1);
					if (AllocateUshorts(h, num6))
					{
						*(int*)((byte*)h + 4) = (int)UninitializedCopyUshorts(h, (ushort*)(*(int*)_Right), (ushort*)(*(int*)((byte*)_Right + 4)), (ushort*)(*(int*)h));
					}
				}
			}
		}
		return h;
	}

	internal unsafe static uint CountUshorts(std.UshortVector* h)
	{
		return (uint)(*(int*)((byte*)h + 4) - *(int*)h >> 1);
	}

	internal unsafe static ushort* UshortAt(std.UshortVector* h, uint _Pos)
	{
		// No bounds check is made. _Pos must be below CountUshorts.
		return (ushort*)((int)(_Pos * 2u) + *(int*)h);
	}

	/// <summary>
	/// This follows the same three-path assignment as the other scalar vectors, with 4-byte string
	/// type codes.
	/// </summary>
	internal unsafe static std.StringTypeVector* AssignStringTypeVector(std.StringTypeVector* h, std.StringTypeVector* _Right)
	{
		if (h != _Right)
		{
			OrphanAll((std._Container_base0*)h);
			int num = *(int*)((byte*)_Right + 4);
			int num2 = *(int*)_Right;
			uint num3 = (uint)(num - num2 >> 2);
			if (num3 == 0u)
			{
				EraseAllStringTypes(h);
			}
			else
			{
				int num4 = *(int*)h;
				int num5 = *(int*)((byte*)h + 4) - num4 >> 2;
				if (num3 <= (uint)num5)
				{
					memmove((void*)num4, (void*)num2, (uint)(num - num2 >> 2 << 2));
					*(int*)((byte*)h + 4) = (*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2) * 4 + *(int*)h;
				}
				else if (num3 <= (uint)(*(int*)((byte*)h + 8) - num4 >> 2))
				{
					Care2.eStrType* ptr = (Care2.eStrType*)(num5 * 4 + num2);
					CopyStringTypes((Care2.eStrType*)num2, ptr, (Care2.eStrType*)num4);
					uint byteCount = (uint)((*(int*)((byte*)_Right + 4) - (int)ptr >> 2) * 4);
					*(int*)((byte*)h + 4) = (int)memmove((void*)(*(int*)((byte*)h + 4)), ptr, byteCount) + (int)byteCount;
				}
				else
				{
					if (num4 != 0)
					{
						delete((void*)num4);
					}
					uint num6 = (uint)(*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2);
					if (AllocateStringTypes(h, num6))
					{
						*(int*)((byte*)h + 4) = (int)UninitializedCopyStringTypes(h, (Care2.eStrType*)(*(int*)_Right), (Care2.eStrType*)(*(int*)((byte*)_Right + 4)), (Care2.eStrType*)(*(int*)h));
					}
				}
			}
		}
		return h;
	}

	internal unsafe static Care2.eStrType* StringTypeAt(std.StringTypeVector* h, uint _Pos)
	{
		// No bounds check is made. _Pos must be below the vector's count.
		return (Care2.eStrType*)((int)(_Pos * 4u) + *(int*)h);
	}

	/// <summary>
	/// This follows the same three-path assignment, with 4-byte floats.
	/// </summary>
	internal unsafe static std.FloatVector* AssignFloatVector(std.FloatVector* h, std.FloatVector* _Right)
	{
		if (h != _Right)
		{
			OrphanAll((std._Container_base0*)h);
			int num = *(int*)((byte*)_Right + 4);
			int num2 = *(int*)_Right;
			uint num3 = (uint)(num - num2 >> 2);
			if (num3 == 0u)
			{
				EraseAllFloats(h);
			}
			else
			{
				int num4 = *(int*)h;
				int num5 = *(int*)((byte*)h + 4) - num4 >> 2;
				if (num3 <= (uint)num5)
				{
					memmove((void*)num4, (void*)num2, (uint)(num - num2 >> 2 << 2));
					*(int*)((byte*)h + 4) = (*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2) * 4 + *(int*)h;
				}
				else if (num3 <= (uint)(*(int*)((byte*)h + 8) - num4 >> 2))
				{
					float* ptr = (float*)(num5 * 4 + num2);
					CopyFloats((float*)num2, ptr, (float*)num4);
					uint byteCount = (uint)((*(int*)((byte*)_Right + 4) - (int)ptr >> 2) * 4);
					*(int*)((byte*)h + 4) = (int)memmove((void*)(*(int*)((byte*)h + 4)), ptr, byteCount) + (int)byteCount;
				}
				else
				{
					if (num4 != 0)
					{
						delete((void*)num4);
					}
					uint num6 = (uint)(*(int*)((byte*)_Right + 4) - *(int*)_Right >> 2);
					if (AllocateFloats(h, num6))
					{
						*(int*)((byte*)h + 4) = (int)UninitializedCopyFloats(h, (float*)(*(int*)_Right), (float*)(*(int*)((byte*)_Right + 4)), (float*)(*(int*)h));
					}
				}
			}
		}
		return h;
	}

	internal unsafe static float* FloatAt(std.FloatVector* h, uint _Pos)
	{
		return (float*)((int)(_Pos * 4u) + *(int*)h);
	}

	internal unsafe static uint CapacityTextItems(std.TextItemVector* h)
	{
		// Capacity counts 4-byte slots from first to the end of capacity. It is always at least
		// CountTextItems.
		return (uint)(*(int*)((byte*)h + 8) - *(int*)h >> 2);
	}

	internal unsafe static std.TextItemIterator* GetBeginIterator(std.TextItemVector* h, std.TextItemIterator* r)
	{
		*(int*)r = *(int*)h;
		return r;
	}

	internal unsafe static std.ConstTextItemIterator* GetBeginConstIterator(std.TextItemVector* h, std.ConstTextItemIterator* r)
	{
		*(int*)r = *(int*)h;
		return r;
	}

	internal unsafe static std.TextItemIterator* GetEndIterator(std.TextItemVector* h, std.TextItemIterator* r)
	{
		*(int*)r = *(int*)((byte*)h + 4);
		return r;
	}

	internal unsafe static std.ConstTextItemIterator* GetEndConstIterator(std.TextItemVector* h, std.ConstTextItemIterator* r)
	{
		*(int*)r = *(int*)((byte*)h + 4);
		return r;
	}

	internal unsafe static void EraseTextItemRange(std.TextItemVector* h, Care2.TextItem** _First, Care2.TextItem** _Last)
	{
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsTextItemPointerInRange(std.TextItemVector* h, Care2.TextItem** _Ptr)
	{
		// True only for a pointer in [first, last). A pointer equal to last is outside the range.
		return (uint)_Ptr < (uint)(*(int*)((byte*)h + 4)) && (uint)(*(int*)h) <= (uint)_Ptr;
	}

	internal unsafe static void ClearTextItemVector(std.TextItemVector* h)
	{
		if (*(int*)h != 0)
		{
			OrphanAll((std._Container_base0*)h);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	internal unsafe static void DeallocateTextItemRange(std.TextItemVector* h, Care2.TextItem** _First, Care2.TextItem** _Last)
	{
	}

	internal unsafe static std.TextItemVectorBase* InitTextItemAllocVector(std.TextItemVectorBase* h, std.TextItemAllocator* _Al)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		return h;
	}

	internal unsafe static void DestroyTextItemAllocVector(std.TextItemVectorBase* h)
	{
	}

	internal unsafe static std.TextItemAllocator* GetTextItemAllocator(std.TextItemAllocator* h)
	{
		return h;
	}

	[SpecialName]
	internal unsafe static std.TextItemAllocator* AssignTextItemAllocator(std.TextItemAllocator* h, std.TextItemAllocator* r)
	{
		return h;
	}

	internal unsafe static void FreeTextItemBuffer(std.TextItemAllocator* h, Care2.TextItem** _Ptr, uint __unnamed001)
	{
		// The size argument is ignored, and the whole buffer is freed through _Ptr.
		delete((void*)_Ptr);
	}

	internal unsafe static uint CapacityInts(std.IntVector* h)
	{
		return (uint)(*(int*)((byte*)h + 8) - *(int*)h >> 2);
	}

	internal unsafe static std.IntIterator* GetIntBeginIterator(std.IntVector* h, std.IntIterator* r)
	{
		*(int*)r = *(int*)h;
		return r;
	}

	internal unsafe static std.ConstIntIterator* GetIntBeginConstIterator(std.IntVector* h, std.ConstIntIterator* r)
	{
		*(int*)r = *(int*)h;
		return r;
	}

	internal unsafe static std.IntIterator* GetIntEndIterator(std.IntVector* h, std.IntIterator* r)
	{
		*(int*)r = *(int*)((byte*)h + 4);
		return r;
	}

	internal unsafe static std.ConstIntIterator* GetIntEndConstIterator(std.IntVector* h, std.ConstIntIterator* r)
	{
		*(int*)r = *(int*)((byte*)h + 4);
		return r;
	}

	internal unsafe static void DeallocateIntRange(std.IntVector* h, int* _First, int* _Last)
	{
	}

	internal unsafe static void ClearIntVector(std.IntVector* h)
	{
		if (*(int*)h != 0)
		{
			OrphanAll((std._Container_base0*)h);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	internal unsafe static std.IntVectorBase* InitIntAllocVector(std.IntVectorBase* h, std.IntAllocator* _Al)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		return h;
	}

	internal unsafe static void DestroyIntAllocVector(std.IntVectorBase* h)
	{
	}

	internal unsafe static std.IntAllocator* GetIntAllocator(std.IntAllocator* h)
	{
		return h;
	}

	[SpecialName]
	internal unsafe static std.IntAllocator* AssignIntAllocator(std.IntAllocator* h, std.IntAllocator* r)
	{
		return h;
	}

	internal unsafe static void FreeIntBuffer(std.IntAllocator* h, int* _Ptr, uint __unnamed001)
	{
		delete((void*)_Ptr);
	}

	/// <summary>
	/// The vector is zeroed before assignment, so AssignEdgeItems sees an empty target with no
	/// buffer to free.
	/// </summary>
	internal unsafe static std.EdgeVector* InitEdgeVectorFrom(std.EdgeVector* h, std.EdgeVector* _Right)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		AssignEdgeItems(h, _Right);
		return h;
	}

	internal unsafe static std.EdgeVector* AssignEdgeVector(std.EdgeVector* h, std.EdgeVector* _Right)
	{
		AssignEdgeItems(h, _Right);
		return h;
	}

	internal unsafe static void ClearEdgeVector(std.EdgeVector* h)
	{
		if (*(int*)h != 0)
		{
			OrphanAll((std._Container_base0*)h);
			delete((void*)(*(int*)h));
		}
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
	}

	internal unsafe static std.EdgeVectorBase* InitEdgeAllocVector(std.EdgeVectorBase* h, std.EdgeAllocator* _Al)
	{
		*(int*)h = 0;
		*(int*)((byte*)h + 4) = 0;
		*(int*)((byte*)h + 8) = 0;
		return h;
	}

	internal unsafe static void DestroyEdgeAllocVector(std.EdgeVectorBase* h)
	{
	}

	internal unsafe static std.EdgeAllocator* GetEdgeAllocator(std.EdgeAllocator* h)
	{
		return h;
	}

	[SpecialName]
	internal unsafe static std.EdgeAllocator* AssignEdgeAllocator(std.EdgeAllocator* h, std.EdgeAllocator* r)
	{
		return h;
	}
}
