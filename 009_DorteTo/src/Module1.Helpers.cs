/*
 * Low-level helpers over native memory and the plane tree. The pointer-slot routines treat each
 * attribute or attribute-set slot as a 4-byte handle. Copying or assigning calls DecrementRefCount
 * on each incoming object and ReleaseHandle on each non-zero value it overwrites, while the
 * release helpers call ReleaseHandle alone and can also free the slot. Byte helpers move or fill
 * raw ranges, and path helpers bound string copies by fixed buffer sizes. The remaining methods
 * merge plane-pair move flags, find the planes next to a tree node and check a level model for any
 * marked part.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;
using AlveMex;

internal partial class Module1
{
	internal unsafe static AttributePointer* CopyBackwardWithRelease(AttributePointer* _First, AttributePointer* _Last, AttributePointer* _Dest, std.random_access_iterator_tag iteratorCategory, std._Nonscalar_ptr_iterator_tag pointerCategory, std._Range_checked_iterator_tag checkedTag)
	{
		// The result is the start of the destination range: the source length, rounded down to
		// whole 4-byte slots, is taken from _Dest. For example, _First 100, _Last 112 and _Dest
		// 200 give 3 slots and a result of 188.
		AttributePointer* result = (AttributePointer*)((byte*)_Dest - ((((byte*)_Last - (byte*)_First) >> 2) << 2));
		AttributePointer* current = _Dest;
		if (_First != _Last)
		{
			// offset is the fixed distance from destination to source, so current + offset walks
			// the source back in step with current. With the numbers above it is -88, and the
			// first pass writes 196 from 108. The loop stops only when the source pointer lands
			// exactly on _First.
			int offset = (int)((byte*)_Last - (byte*)_Dest);
			do
			{
				// Going back to front reads each source slot before any destination slot can
				// overwrite it, which lets a destination shifted upward overlap its own source.
				current = (AttributePointer*)((byte*)current - 4);
				CNOI_FreeAttribute* attribute = *(CNOI_FreeAttribute**)((byte*)current + offset);
				if (attribute != null)
				{
					Module1.DecrementRefCount((CNOI_BaseRefCount*)attribute);
				}
				uint previous = *(uint*)current;
				// A zero slot holds no handle, so only a non-zero old value is released before the
				// new pointer is stored.
				if (previous != 0u)
				{
					Module1.ReleaseHandle((CNOI_BaseRefCount*)previous);
				}
				*(CNOI_FreeAttribute**)current = attribute;
			}
			while ((byte*)current + offset != (byte*)_First);
		}
		return result;
	}

	internal unsafe static AttributeSetPointer* GetUncheckedSetIterator(AttributeSetPointer** _It, std._Unchanged_checked_iterator_base_type_tag baseTypeTag)
	{
		// Returns the pointer held at _It; the tag argument is not read.
		return *_It;
	}

	internal unsafe static AttributeSetPointer* CopyBackwardWithReleaseSet(AttributeSetPointer* _First, AttributeSetPointer* _Last, AttributeSetPointer* _Dest, std.random_access_iterator_tag iteratorCategory, std._Nonscalar_ptr_iterator_tag pointerCategory, std._Range_checked_iterator_tag checkedTag)
	{
		// Same backward slot copy as CopyBackwardWithRelease, applied to attribute-set slots.
		AttributeSetPointer* result = (AttributeSetPointer*)((byte*)_Dest - ((((byte*)_Last - (byte*)_First) >> 2) << 2));
		AttributeSetPointer* current = _Dest;
		if (_First != _Last)
		{
			int offset = (int)((byte*)_Last - (byte*)_Dest);
			do
			{
				current = (AttributeSetPointer*)((byte*)current - 4);
				CNOI_FreeAttributeSet* attributeSet = *(CNOI_FreeAttributeSet**)((byte*)current + offset);
				if (attributeSet != null)
				{
					Module1.DecrementRefCount((CNOI_BaseRefCount*)attributeSet);
				}
				uint previous = *(uint*)current;
				if (previous != 0u)
				{
					Module1.ReleaseHandle((CNOI_BaseRefCount*)previous);
				}
				*(CNOI_FreeAttributeSet**)current = attributeSet;
			}
			while ((byte*)current + offset != (byte*)_First);
		}
		return result;
	}

	internal unsafe static byte* MoveBytesForward(byte* _First, byte* _Last, byte* _Dest, std.rl* _Al, std._Undefined_move_tag moveTag, std._Range_checked_iterator_tag checkedTag)
	{
		// Addresses are cast to int, so the byte count is worked out on 32-bit values, and a zero
		// count skips memmove_s. The count serves as both the destination size and the length, and
		// the return points just past the last byte written.
		uint count = (uint)((int)_Last - (int)_First);
		byte* end = _Dest + (int)count;
		if (count > 0u)
		{
			Module1.memmove_s((void*)_Dest, count, (void*)_First, count);
		}
		return end;
	}

	internal unsafe static byte* GetUncheckedByteIterator(byte** _It, std._Unchanged_checked_iterator_base_type_tag baseTypeTag)
	{
		return *_It;
	}

	internal unsafe static byte* MoveBytesBackward(byte* _First, byte* _Last, byte* _Dest, std.random_access_iterator_tag iteratorCategory, std._Scalar_ptr_iterator_tag pointerCategory, std._Range_checked_iterator_tag checkedTag)
	{
		// Here _Dest marks the end of the destination, so the block lands just before it and its
		// start is returned. For example, _First 10, _Last 14 and _Dest 50 fill bytes 46 to 49 and
		// return 46.
		int count = (int)(_Last - _First);
		byte* start = _Dest - count;
		if (count > 0)
		{
			Module1.memmove_s((void*)start, (uint)count, (void*)_First, (uint)count);
		}
		return start;
	}

	internal unsafe static void AssignPointerWithRelease(AttributePointer* _Ptr, AttributePointer* _Val)
	{
		bool constructed = false;
		void* memory = _Ptr;
		AttributePointer* target = _Ptr;
		try
		{
			// A null target does nothing; marking it constructed keeps the finally block from
			// deleting it.
			if (_Ptr == (AttributePointer*)null)
			{
				constructed = true;
			}
			else
			{
				*(CNOI_FreeAttribute**)_Ptr = null;
				// The slot is cleared first and then takes _Val's pointer, or null when _Val holds
				// none; DecrementRefCount runs only on a non-null incoming pointer.
				CNOI_FreeAttribute* attribute = *(CNOI_FreeAttribute**)_Val;
				if (attribute != null)
				{
					Module1.DecrementRefCount((CNOI_BaseRefCount*)attribute);
					uint previous = *(uint*)_Ptr;
					if (previous != 0u)
					{
						Module1.ReleaseHandle((CNOI_BaseRefCount*)previous);
					}
				}
				*(CNOI_FreeAttribute**)_Ptr = attribute;
				constructed = true;
			}
		}
		finally
		{
			// constructed stays false only when a call above throws, and then the target memory is
			// deleted before the exception continues.
			if (!constructed)
			{
				Module1.delete(memory, (void*)target);
			}
		}
	}

	internal unsafe static void ReleasePointer(AttributePointer* _Ptr)
	{
		// Releases the held handle but leaves the slot's value as it was.
		uint handle = *(uint*)_Ptr;
		if (handle != 0u)
		{
			Module1.ReleaseHandle((CNOI_BaseRefCount*)handle);
		}
	}

	internal unsafe static void AssignSetPointerWithRelease(AttributeSetPointer* _Ptr, AttributeSetPointer* _Val)
	{
		bool constructed = false;
		void* memory = _Ptr;
		AttributeSetPointer* target = _Ptr;
		try
		{
			if (_Ptr == (AttributeSetPointer*)null)
			{
				constructed = true;
			}
			else
			{
				*(CNOI_FreeAttributeSet**)_Ptr = null;
				CNOI_FreeAttributeSet* attributeSet = *(CNOI_FreeAttributeSet**)_Val;
				if (attributeSet != null)
				{
					Module1.DecrementRefCount((CNOI_BaseRefCount*)attributeSet);
					uint previous = *(uint*)_Ptr;
					if (previous != 0u)
					{
						Module1.ReleaseHandle((CNOI_BaseRefCount*)previous);
					}
				}
				*(CNOI_FreeAttributeSet**)_Ptr = attributeSet;
				constructed = true;
			}
		}
		finally
		{
			if (!constructed)
			{
				Module1.delete(memory, (void*)target);
			}
		}
	}

	internal unsafe static void ReleaseSetPointer(AttributeSetPointer* _Ptr)
	{
		uint handle = *(uint*)_Ptr;
		if (handle != 0u)
		{
			Module1.ReleaseHandle((CNOI_BaseRefCount*)handle);
		}
	}

	internal unsafe static void DestroyGuid(_GUID* _Ptr)
	{
	}

	internal unsafe static void* ReleaseAndDeallocate(AttributePointer* _This, uint flags)
	{
		uint handle = *(uint*)_This;
		if (handle != 0u)
		{
			Module1.ReleaseHandle((CNOI_BaseRefCount*)handle);
		}
		// Bit 0 of flags decides whether the slot's own memory is freed after its handle is
		// released: flags 1 frees it, while flags 0 only releases it. _This is returned either
		// way.
		if ((flags & 1) != 0)
		{
			Module1.delete((void*)_This);
		}
		return (void*)_This;
	}

	internal unsafe static void* ReleaseAndDeallocateSet(AttributeSetPointer* _This, uint flags)
	{
		// Same release and optional free as ReleaseAndDeallocate, for an attribute-set slot.
		uint handle = *(uint*)_This;
		if (handle != 0u)
		{
			Module1.ReleaseHandle((CNOI_BaseRefCount*)handle);
		}
		if ((flags & 1) != 0)
		{
			Module1.delete((void*)_This);
		}
		return (void*)_This;
	}

	internal unsafe static std.random_access_iterator_tag* IdentityIterator(std.random_access_iterator_tag* iteratorTag, byte** iterator)
	{
		// Returns the tag pointer unchanged; the iterator is not read.
		return iteratorTag;
	}

	internal unsafe static void FillBytes(byte* _First, uint _Count, byte* _Val, std.random_access_iterator_tag iteratorCategory, std._Range_checked_iterator_tag checkedTag)
	{
		// Writes the byte at _Val into each of _Count bytes from _First, so a count of 3 fills
		// _First[0] to _First[2] and a count of zero writes nothing.
		uint remaining = _Count;
		byte* current = _First;
		if (_Count > 0u)
		{
			do
			{
				*current = *_Val;
				remaining--;
				current += 1;
			}
			while (remaining > 0u);
		}
	}

	internal unsafe static AttributePointer* CopyBackwardForward(AttributePointer* _First, AttributePointer* _Last, AttributePointer* _Dest, std.forward_iterator_tag iteratorCategory, std._Nonscalar_ptr_iterator_tag pointerCategory, std._Range_checked_iterator_tag checkedTag)
	{
		// Same slot copy as CopyBackwardWithRelease, but _Last and _Dest step back together and
		// the final _Dest is returned. For example, 2 slots copied to an end of 200 return 192,
		// and an empty range returns _Dest as given.
		if (_First != _Last)
		{
			do
			{
				_Last = (AttributePointer*)((byte*)_Last - 4);
				_Dest = (AttributePointer*)((byte*)_Dest - 4);
				CNOI_FreeAttribute* attribute = *(CNOI_FreeAttribute**)_Last;
				if (attribute != null)
				{
					Module1.DecrementRefCount((CNOI_BaseRefCount*)attribute);
				}
				uint previous = *(uint*)_Dest;
				if (previous != 0u)
				{
					Module1.ReleaseHandle((CNOI_BaseRefCount*)previous);
				}
				*(CNOI_FreeAttribute**)_Dest = attribute;
			}
			while (_Last != _First);
		}
		return _Dest;
	}

	internal unsafe static AttributeSetPointer* CopyBackwardForwardSet(AttributeSetPointer* _First, AttributeSetPointer* _Last, AttributeSetPointer* _Dest, std.forward_iterator_tag iteratorCategory, std._Nonscalar_ptr_iterator_tag pointerCategory, std._Range_checked_iterator_tag checkedTag)
	{
		if (_First != _Last)
		{
			do
			{
				_Last = (AttributeSetPointer*)((byte*)_Last - 4);
				_Dest = (AttributeSetPointer*)((byte*)_Dest - 4);
				CNOI_FreeAttributeSet* attributeSet = *(CNOI_FreeAttributeSet**)_Last;
				if (attributeSet != null)
				{
					Module1.DecrementRefCount((CNOI_BaseRefCount*)attributeSet);
				}
				uint previous = *(uint*)_Dest;
				if (previous != 0u)
				{
					Module1.ReleaseHandle((CNOI_BaseRefCount*)previous);
				}
				*(CNOI_FreeAttributeSet**)_Dest = attributeSet;
			}
			while (_Last != _First);
		}
		return _Dest;
	}

	internal unsafe static byte* CopyBytesMove(byte* _First, byte* _Last, byte* _Dest, std.rl* _Al)
	{
		// Same bounded move as MoveBytesForward; the allocator argument is not read.
		uint count = (uint)((int)_Last - (int)_First);
		byte* end = _Dest + (int)count;
		if (count > 0u)
		{
			Module1.memmove_s((void*)_Dest, count, (void*)_First, count);
		}
		return end;
	}

	internal unsafe static void FillBytes(byte* _First, uint _Count, byte* _Val, std._Range_checked_iterator_tag checkedTag)
	{
		// Same fill as the overload above, counting _Count down in place.
		if (_Count > 0u)
		{
			do
			{
				*_First = *_Val;
				_Count--;
				_First += 1;
			}
			while (_Count > 0u);
		}
	}

	internal unsafe static byte* CopyBytesScalar(byte* _First, byte* _Last, byte* _Dest, std.rl* allocator, std._Scalar_ptr_iterator_tag pointerCategory, std._Range_checked_iterator_tag checkedTag)
	{
		uint count = (uint)((int)_Last - (int)_First);
		byte* end = _Dest + (int)count;
		if (count > 0u)
		{
			Module1.memmove_s((void*)_Dest, count, (void*)_First, count);
		}
		return end;
	}

	internal unsafe static void* DestroyBuildingStructureAndFree(NbsBuildingStructure* _This, uint flags)
	{
		// Runs DestroyBuildingStructure first and frees the object only when bit 0 of flags is
		// set, so flags 0 destroys it in place.
		Module1.DestroyBuildingStructure(_This);
		if ((flags & 1) != 0)
		{
			Module1.delete((void*)_This);
		}
		return (void*)_This;
	}

	internal unsafe static void* DestroySummaryAndFree(NsuSummary* _This, uint flags)
	{
		Module1.DestroySummary(_This);
		if ((flags & 1) != 0)
		{
			Module1.delete((void*)_This);
		}
		return (void*)_This;
	}

	internal unsafe static CWnd* GetActiveWindowFromWnd(CWnd* _This)
	{
		// Takes the window handle stored 32 bytes into the CWnd and passes it to SetActiveWindow,
		// then maps the returned handle back to a CWnd through WindowFromHandle.
		return Module1.WindowFromHandle(Module1.SetActiveWindow(*(WindowHandle**)((byte*)_This + 32)));
	}

	internal static void MergeMoveState(ref PlanePairsMoveState state, PlanePairsMoveState movestates)
	{
		// state is replaced only when it is zero or shares no bit with movestates; otherwise it is
		// kept. Bit 2 wins over bit 4, so a zero state with movestates 6 becomes MoveUp, with 4
		// becomes MoveDown, and with neither bit becomes StayUnchanged.
		if ((short)state == 0 || ((short)state & (short)movestates) == 0)
		{
			if (((short)movestates & 2) != 0)
			{
				state = PlanePairsMoveState.MoveUp;
			}
			else
			{
				ref PlanePairsMoveState reference = ref state;
				PlanePairsMoveState planePairsMoveState;
				if (((short)movestates & 4) == 0)
				{
					planePairsMoveState = PlanePairsMoveState.StayUnchanged;
				}
				else
				{
					planePairsMoveState = PlanePairsMoveState.MoveDown;
				}
				reference = planePairsMoveState;
			}
		}
	}

	internal static void GetAdjacentPlanes(TreeNode node, ref CN_Plane planeabove, ref CN_Plane planebelow)
	{
		planeabove = null;
		TreeNode treeNode;
		// node is either a plane node, whose parent is its group, or a group node itself; its Tag
		// must be non-null because GetType is called on it.
		if (node.Tag.GetType() == typeof(CN_Plane))
		{
			treeNode = node.Parent;
		}
		else
		{
			treeNode = node;
		}
		if (node.PrevNode != null && node.PrevNode.Tag.GetType() == typeof(CN_Plane))
		{
			planeabove = (CN_Plane)node.PrevNode.Tag;
		}
		// With no plane sibling above, the plane above is the second child, Nodes[1], of the
		// previous group, so that group needs at least two children.
		if (planeabove == null && treeNode.PrevNode != null)
		{
			planeabove = (CN_Plane)treeNode.PrevNode.Nodes[1].Tag;
		}
		planebelow = null;
		if (node.NextNode != null && node.NextNode.Tag.GetType() == typeof(CN_Plane))
		{
			planebelow = (CN_Plane)node.NextNode.Tag;
		}
		// Likewise the plane below falls back to the first child of the next group; either result
		// stays null when no such group exists.
		if (planebelow == null && treeNode.NextNode != null)
		{
			planebelow = (CN_Plane)treeNode.NextNode.Nodes[0].Tag;
		}
	}

	internal unsafe static int AppendPath(NativeTypes.PathBuffer* _Dest, sbyte* _Source)
	{
		// Appends within a destination bounded at 261 bytes and returns the strcat_s result.
		return Module1.strcat_s((sbyte*)_Dest, 261u, _Source);
	}

	internal unsafe static int CopyPath(NativeTypes.PathBuffer* _Dest, sbyte* _Source)
	{
		return Module1.strcpy_s((sbyte*)_Dest, 261u, _Source);
	}

	internal unsafe static int CopyShortPath(NativeTypes.ShortPathBuffer* _Dest, sbyte* _Source)
	{
		// The short path buffer is bounded at 181 bytes for both copy and append.
		return Module1.strcpy_s((sbyte*)_Dest, 181u, _Source);
	}

	internal unsafe static int AppendShortPath(NativeTypes.ShortPathBuffer* _Dest, sbyte* _Source)
	{
		return Module1.strcat_s((sbyte*)_Dest, 181u, _Source);
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsLevelModelMarked(CN_LevelModel levelmodel)
	{
		// Returns true at the first marked part found: the model, then its building, its
		// foundation and each plane pair, each with its top plane, its bottom plane and, if
		// present, its roof terrain.
		if (levelmodel.Marked)
		{
			return true;
		}
		if (levelmodel.Building != null)
		{
			if (levelmodel.Building.Marked)
			{
				return true;
			}
			if (levelmodel.Building.TopPlane.Marked)
			{
				return true;
			}
			if (levelmodel.Building.BottomPlane.Marked)
			{
				return true;
			}
			if (levelmodel.Building.RoofTerrain != null && levelmodel.Building.RoofTerrain.Marked)
			{
				return true;
			}
		}
		if (levelmodel.Foundation != null)
		{
			if (levelmodel.Foundation.Marked)
			{
				return true;
			}
			if (levelmodel.Foundation.TopPlane.Marked)
			{
				return true;
			}
			if (levelmodel.Foundation.BottomPlane.Marked)
			{
				return true;
			}
			if (levelmodel.Foundation.RoofTerrain != null && levelmodel.Foundation.RoofTerrain.Marked)
			{
				return true;
			}
		}
		// Null entries in PlanePairs are skipped, but TopPlane and BottomPlane of every part
		// checked are read without a null check, so they must be set.
		foreach (CN_PlanePair cn_PlanePair in levelmodel.PlanePairs)
		{
			if (cn_PlanePair != null)
			{
				if (cn_PlanePair.Marked)
				{
					return true;
				}
				if (cn_PlanePair.TopPlane.Marked)
				{
					return true;
				}
				if (cn_PlanePair.BottomPlane.Marked)
				{
					return true;
				}
				if (cn_PlanePair.RoofTerrain != null && cn_PlanePair.RoofTerrain.Marked)
				{
					return true;
				}
			}
		}
		return false;
	}
}
