/*
 * Provides native-layout helpers that work on raw 32-bit memory. They cover vector operations for
 * two element kinds: four-byte reference holders, whose copies call CNOI_BaseRefCount_AddRef and
 * whose removal calls CNOI_BaseRefCount_Release, and 20-byte CNOI_UUID values, handled through
 * CNOI_UUID_assign, CNOI_UUID_ctor and CNOI_UUID_dtor. Each vector is read as three pointers at
 * offsets 4, 8 and 12: first element, one past the last element, and end of storage. Each iterator
 * is a container pointer at offset 0 and an element pointer at offset 4. Size, bounds and iterator
 * checks derive counts from these pointers and call _invalid_parameter_noinfo on a bad position or
 * pairing. A few accessors read or write fixed offsets in document, view and window objects, or
 * return constants.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using std;

internal partial class Module1
{
    internal static unsafe uint vector_size(std.ref_ptr_vector* self)
    {
        // The first-element pointer at offset 4 is zero for a vector with no storage, and then the
        // count is reported as zero without reading offset 8.
        uint num = *(uint*)((byte*)self + 4);
        uint result;
        if (num == 0u)
        {
            result = default(uint);
        }
        else
        {
            // Byte distance from first to last, shifted right by 2 to count four-byte slots; 12
            // bytes gives 3.
            result = (uint)(*(nint*)((byte*)self + 8) - (nint)num >> 2);
        }
        return result;
    }

    internal static unsafe ref_ptr* vector_at(std.ref_ptr_vector* self, uint _Pos)
    {
        uint num = *(uint*)((byte*)self + 4);
        // A position equal to the count is rejected too, so with 3 elements the valid positions
        // are 0 to 2. A vector with no storage fails the check for every position.
        if (num == 0 || _Pos >= (uint)(*(nint*)((byte*)self + 8) - (nint)num >> 2))
        {
            _invalid_parameter_noinfo();
        }
        // The address is first + _Pos * 4, so position 2 gives first + 8.
        return (ref_ptr*)((int)(_Pos << 2) + *(int*)((byte*)self + 4));
    }

    /// <summary>
    /// This releases the held reference through CNOI_BaseRefCount_Release when one is present. The field itself is left
    /// unchanged, so the holder must not be used afterwards.
    /// </summary>
    internal static unsafe void ref_ptr_dtor(pu* self)
    {
        // The held value is the first 32-bit word, and zero means nothing is held.
        uint num = *(uint*)self;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
    }

    /// <summary>
    /// This stores the pointer and then takes a reference through CNOI_BaseRefCount_AddRef. A null pointer is stored
    /// without taking a reference.
    /// </summary>
    internal static unsafe ref_ptr* ref_ptr_ctor(ref_ptr* self, CNOI_DBObject* p)
    {
        *(nint*)self = (nint)p;
        if (p != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
        }
        return self;
    }

    /// <summary>
    /// Releases the reference in the first word when it is nonzero and leaves the word as it is, so
    /// calling it twice on one holder releases twice.
    /// </summary>
    internal static unsafe void ref_ptr_dtor(ref_ptr* self)
    {
        uint num = *(uint*)self;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
    }

    /// <summary>
    /// True when the first word is nonzero, the inverse of ref_ptr_IsNull on the same holder.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ref_ptr_IsNotNull(ref_ptr* self)
    {
        int result;
        if (*(int*)self == 0)
        {
            result = 0;
        }
        else
        {
            result = 1;
        }
        return (byte)result != 0;
    }

    /// <summary>
    /// Counts four-byte slots from first to the end-of-storage pointer at offset 12; 32 bytes of
    /// storage gives 8. The difference from vector_size is the number of slots between last and end
    /// of storage.
    /// </summary>
    internal static unsafe uint vector_capacity(std.ref_ptr_vector* self)
    {
        uint num = *(uint*)((byte*)self + 4);
        uint result;
        if (num == 0u)
        {
            result = default(uint);
        }
        else
        {
            result = (uint)(*(nint*)((byte*)self + 12) - (nint)num >> 2);
        }
        return result;
    }

    /// <summary>
    /// Builds an iterator at the first element, with the container at offset 0 and the element
    /// pointer at offset 4.
    /// </summary>
    internal static unsafe std.ref_ptr_vector_iterator* vector_begin(std.ref_ptr_vector* self, std.ref_ptr_vector_iterator* result)
    {
        ref_ptr* ptr = (ref_ptr*)*(int*)((byte*)self + 4);
        *(int*)result = 0;
        // A first pointer above the last pointer means the vector's pointers are inconsistent,
        // which is reported through _invalid_parameter_noinfo. The container word was zeroed just
        // before, so the iterator names no container until the check has run.
        if ((uint)ptr > *(uint*)((byte*)self + 8))
        {
            _invalid_parameter_noinfo();
        }
        *(int*)result = (int)self;
        *(int*)((byte*)result + 4) = (int)ptr;
        return result;
    }

    /// <summary>
    /// Same as vector_begin but positioned one past the last element, a position that holds no
    /// element to read.
    /// </summary>
    internal static unsafe std.ref_ptr_vector_iterator* vector_end(std.ref_ptr_vector* self, std.ref_ptr_vector_iterator* result)
    {
        ref_ptr* ptr = (ref_ptr*)*(int*)((byte*)self + 8);
        *(int*)result = 0;
        if (*(uint*)((byte*)self + 4) > (uint)ptr)
        {
            _invalid_parameter_noinfo();
        }
        *(int*)result = (int)self;
        *(int*)((byte*)result + 4) = (int)ptr;
        return result;
    }

    /// <summary>
    /// Allocates room for _Capacity slots and leaves the vector empty: first and last point at the
    /// new buffer and end of storage is _Capacity * 4 bytes after it, so a capacity of 3 puts the
    /// end at buffer + 12.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool vector_Buy(std.ref_ptr_vector* self, uint _Capacity)
    {
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
        // Because all three pointers were cleared above, a zero request returns false with no
        // allocation and leaves a vector that vector_size and vector_capacity report as empty.
        if (_Capacity == 0)
        {
            return false;
        }
        // 1073741823 is the largest count whose byte size, count * 4 = 4294967292, still fits in
        // 32 bits. Larger requests are passed to vector_Xlen before any allocation.
        if (1073741823 < _Capacity)
        {
            vector_Xlen();
        }
        // The vector's own address is passed to allocator_allocate as the allocator.
        ref_ptr* buffer = allocator_allocate((ref_ptr_allocator*)self, _Capacity);
        *(int*)((byte*)self + 4) = (int)buffer;
        *(int*)((byte*)self + 8) = (int)buffer;
        *(int*)((byte*)self + 12) = (int)_Capacity * 4 + (int)buffer;
        return true;
    }

    /// <summary>
    /// Releases each nonzero reference in [_First, _Last), four bytes at a time. The slots keep
    /// their old values and the storage is not freed, so they must not be read as live afterwards.
    /// self is not used, and an empty range does nothing.
    /// </summary>
    internal static unsafe void vector_Destroy(std.ref_ptr_vector* self, ref_ptr* _First, ref_ptr* _Last)
    {
        ref_ptr* ptr = _First;
        uint num;
        if (_First != _Last)
        {
            do
            {
                num = *(uint*)ptr;
                if (num != 0)
                {
                    CNOI_BaseRefCount_Release(num);
                }
                ptr = (ref_ptr*)((byte*)ptr + 4);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Empties the vector and frees its storage: each element from first to last is released before
    /// the buffer is deleted, then the three pointers are zeroed so later size and capacity calls
    /// take the zero path.
    /// </summary>
    internal static unsafe void vector_Tidy(std.ref_ptr_vector* self)
    {
        uint num = *(uint*)((byte*)self + 4);
        // A vector with no storage skips both releasing and deleting, but its pointers are still
        // reset below.
        if (num != 0)
        {
            ref_ptr* ptr = (ref_ptr*)*(int*)((byte*)self + 8);
            ref_ptr* ptr2 = (ref_ptr*)num;
            uint num2;
            if (ptr2 != ptr)
            {
                do
                {
                    num2 = *(uint*)ptr2;
                    if (num2 != 0)
                    {
                        CNOI_BaseRefCount_Release(num2);
                    }
                    ptr2 = (ref_ptr*)((byte*)ptr2 + 4);
                }
                while (ptr2 != ptr);
            }
            // The buffer address is read again from offset 4, which still holds the value in num.
            delete((void*)*(int*)((byte*)self + 4));
        }
        *(int*)((byte*)self + 4) = 0;
        *(int*)((byte*)self + 8) = 0;
        *(int*)((byte*)self + 12) = 0;
    }

    internal static unsafe std.pw* _Vector_val_ctor(std.pw* self, std.ref_ptr_allocator* _Al)
    {
        return self;
    }

    /// <summary>
    /// Both allocator_ctor overloads return self without writing anything.
    /// </summary>
    internal static unsafe std.ref_ptr_allocator* allocator_ctor(std.ref_ptr_allocator* self)
    {
        return self;
    }

    [SpecialName]
    internal static unsafe std.ref_ptr_allocator* allocator_ctor(std.ref_ptr_allocator* self, std.ref_ptr_allocator* other)
    {
        return self;
    }

    /// <summary>
    /// Frees the whole block with delete; the count argument is ignored.
    /// </summary>
    internal static unsafe void allocator_deallocate(std.ref_ptr_allocator* self, ref_ptr* _Ptr, uint __unnamed001)
    {
        delete((void*)_Ptr);
    }

    /// <summary>
    /// Every ref_ptr_IsNull overload tests whether the first 32-bit word is zero; the type of self
    /// changes nothing in the check.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ref_ptr_IsNull(pu* self)
    {
        int result = 0;
        if (*(int*)self == 0)
        {
            result = 1;
        }
        return (byte)result != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ref_ptr_IsNull(ref_ptr* self)
    {
        int result = 0;
        if (*(int*)self == 0)
        {
            result = 1;
        }
        return (byte)result != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ref_ptr_IsNull(pv* self)
    {
        int result = 0;
        if (*(int*)self == 0)
        {
            result = 1;
        }
        return (byte)result != 0;
    }

    /// <summary>
    /// This maximum matches the limit checked in vector_Buy, 1073741823 four-byte slots.
    /// </summary>
    internal static unsafe uint vector_max_size(std.ref_ptr_vector* self)
    {
        return 1073741823u;
    }

    /// <summary>
    /// Accepts any _Ptr from first to last inclusive, so the end position is allowed. A null
    /// container or a pointer outside that span goes to _invalid_parameter_noinfo. The container
    /// word is cleared before the check and set after it.
    /// </summary>
    internal static unsafe std.ref_ptr_vector_iterator* vector_iterator_ctor(std.ref_ptr_vector_iterator* self, ref_ptr* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)self = 0;
        if ((ref_ptr*)_Pvector == null || *(uint*)((byte*)_Pvector + 4) > (uint)_Ptr || (uint)_Ptr > *(uint*)((byte*)_Pvector + 8))
        {
            _invalid_parameter_noinfo();
        }
        *(int*)self = (int)_Pvector;
        *(int*)((byte*)self + 4) = (int)_Ptr;
        return self;
    }

    /// <summary>
    /// Both iterators must name the same nonzero container. The result is the byte difference
    /// shifted right by 2: iterators 8 bytes apart give 2, and a reversed pair gives -2.
    /// </summary>
    internal static unsafe int vector_iterator_minus(std.ref_ptr_vector_iterator* self, std.ref_ptr_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return *(int*)((byte*)self + 4) - *(int*)((byte*)_Right + 4) >> 2;
    }

    /// <summary>
    /// Runs the same container pairing check as the minus operators, then returns true when the
    /// element pointers differ.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool vector_const_iterator_ne(std.ref_ptr_vector_const_iterator* self, std.ref_ptr_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return (byte)((*(int*)((byte*)self + 4) == *(int*)((byte*)_Right + 4)) ? 1u : 0u) == 0;
    }

    /// <summary>
    /// Same limit as vector_max_size for four-byte slots.
    /// </summary>
    internal static unsafe uint allocator_max_size(std.ref_ptr_allocator* self)
    {
        return 1073741823u;
    }

    /// <summary>
    /// Same checks and layout as vector_iterator_ctor.
    /// </summary>
    internal static unsafe std.ref_ptr_vector_const_iterator* vector_const_iterator_ctor(std.ref_ptr_vector_const_iterator* self, ref_ptr* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)self = 0;
        if ((ref_ptr*)_Pvector == null || *(uint*)((byte*)_Pvector + 4) > (uint)_Ptr || (uint)_Ptr > *(uint*)((byte*)_Pvector + 8))
        {
            _invalid_parameter_noinfo();
        }
        *(int*)self = (int)_Pvector;
        *(int*)((byte*)self + 4) = (int)_Ptr;
        return self;
    }

    internal static unsafe int vector_const_iterator_minus(std.ref_ptr_vector_const_iterator* self, std.ref_ptr_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return *(int*)((byte*)self + 4) - *(int*)((byte*)_Right + 4) >> 2;
    }

    /// <summary>
    /// Gives the opposite result of vector_const_iterator_ne after the same pairing check.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool vector_const_iterator_eq(std.ref_ptr_vector_const_iterator* self, std.ref_ptr_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return *(int*)((byte*)self + 4) == *(int*)((byte*)_Right + 4);
    }

    /// <summary>
    /// Zeroes the first 32-bit word of self and returns self.
    /// </summary>
    internal static unsafe std.lz* bvh(std.lz* self)
    {
        *(int*)self = 0;
        return self;
    }

    /// <summary>
    /// Same release loop as vector_Destroy; the allocator argument is not used.
    /// </summary>
    internal static unsafe void _Destroy_range(ref_ptr* _First, ref_ptr* _Last, std.ref_ptr_allocator* _Al)
    {
        ref_ptr* ptr = _First;
        uint num;
        if (_First != _Last)
        {
            do
            {
                num = *(uint*)ptr;
                if (num != 0)
                {
                    CNOI_BaseRefCount_Release(num);
                }
                ptr = (ref_ptr*)((byte*)ptr + 4);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Gives each slot in [_First, _Last) a reference to the object in *_Val. *_Val is read again
    /// for each slot, and the new reference is taken before the slot's old one is released, so a
    /// slot already holding that object has its count raised before it is lowered.
    /// </summary>
    internal static unsafe void fill(ref_ptr* _First, ref_ptr* _Last, ref_ptr* _Val)
    {
        ref_ptr* ptr = _First;
        uint num;
        if (_First != _Last)
        {
            void* ptr2;
            do
            {
                ptr2 = *(void**)_Val;
                if (ptr2 != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr2);
                }
                num = *(uint*)ptr;
                if (num != 0)
                {
                    CNOI_BaseRefCount_Release(num);
                }
                *(int*)ptr = (int)ptr2;
                ptr = (ref_ptr*)((byte*)ptr + 4);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Returns the pointer stored at _It unchanged.
    /// </summary>
    internal static unsafe ref_ptr* _Checked_base(ref_ptr** _It)
    {
        return (ref_ptr*)*(int*)_It;
    }

    /// <summary>
    /// Returns self; the range pointers are not read.
    /// </summary>
    internal static unsafe random_access_iterator_tag* _Iter_random(random_access_iterator_tag* self, ref_ptr** first, ref_ptr** last)
    {
        return self;
    }

    /// <summary>
    /// Only the type of the returned value matters. It matches the tag parameter of the _Copy_opt,
    /// _Copy_backward_opt and _Destroy_range overloads in this class.
    /// </summary>
    internal static unsafe _Nonscalar_ptr_iterator_tag _Ptr_cat(ref_ptr** first, ref_ptr** last)
    {
        return default(_Nonscalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Assigns source slots to destination slots front to back and returns the destination end; 16
    /// source bytes is 4 slots and returns _Dest + 16.
    /// </summary>
    internal static unsafe ref_ptr* _Copy_opt(ref_ptr* _First, ref_ptr* _Last, ref_ptr* _Dest, random_access_iterator_tag __unnamed003, _Nonscalar_ptr_iterator_tag __unnamed004, _Range_checked_iterator_tag __unnamed005)
    {
        // The byte span shifted right by 2 is the slot count, and multiplying it by 4 again gives
        // the byte offset of the end from _Dest.
        ref_ptr* ptr = (ref_ptr*)(((nint)_Last - (nint)_First >> 2) * 4 + (nint)_Dest);
        ref_ptr* ptr2 = _Dest;
        if (_First != _Last)
        {
            // num is the byte offset from each destination slot to its source slot, so one pointer
            // walks both ranges. The loop ends when the source position reaches _Last.
            int num = (int)((nint)_First - (nint)_Dest);
            void* ptr3;
            uint num2;
            do
            {
                // Taking the new reference before releasing the old one keeps the count of an
                // object held by both source and destination slot from dropping in between.
                ptr3 = *(void**)((byte*)ptr2 + num);
                if (ptr3 != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr3);
                }
                num2 = *(uint*)ptr2;
                if (num2 != 0)
                {
                    CNOI_BaseRefCount_Release(num2);
                }
                *(int*)ptr2 = (int)ptr3;
                ptr2 = (ref_ptr*)((byte*)ptr2 + 4);
            }
            while ((ref_ptr*)((byte*)ptr2 + num) != _Last);
        }
        return ptr;
    }

    /// <summary>
    /// Releases each slot like the other overload, but advances _First itself instead of a copy.
    /// </summary>
    internal static unsafe void _Destroy_range(ref_ptr* _First, ref_ptr* _Last, std.ref_ptr_allocator* _Al, _Nonscalar_ptr_iterator_tag __unnamed003)
    {
        if (_First != _Last)
        {
            uint num;
            do
            {
                num = *(uint*)_First;
                if (num != 0)
                {
                    CNOI_BaseRefCount_Release(num);
                }
                _First = (ref_ptr*)((byte*)_First + 4);
            }
            while (_First != _Last);
        }
    }

    /// <summary>
    /// Same per-slot order as fill: take a reference to *_Val, release the old one, store the new
    /// pointer.
    /// </summary>
    internal static unsafe void _Fill(ref_ptr* _First, ref_ptr* _Last, ref_ptr* _Val)
    {
        if (_First != _Last)
        {
            void* ptr;
            uint num;
            do
            {
                ptr = *(void**)_Val;
                if (ptr != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
                }
                num = *(uint*)_First;
                if (num != 0)
                {
                    CNOI_BaseRefCount_Release(num);
                }
                *(int*)_First = (int)ptr;
                _First = (ref_ptr*)((byte*)_First + 4);
            }
            while (_First != _Last);
        }
    }

    /// <summary>
    /// Only the type of the returned value matters; nothing is read from the iterator.
    /// </summary>
    internal static unsafe _Undefined_move_tag _Move_cat(ref_ptr** iterator)
    {
        return default(_Undefined_move_tag);
    }

    /// <summary>
    /// Sets the slot at _Ptr to hold *_Val's object with one new reference, and skips a null _Ptr.
    /// The slot is zeroed first, so the release check after the AddRef finds zero.
    /// </summary>
    internal static unsafe void allocator_construct(std.ref_ptr_allocator* self, ref_ptr* _Ptr, ref_ptr* _Val)
    {
        ref_ptr* ptr = _Ptr;
        bool flag = false;
        try
        {
            if (_Ptr != null)
            {
                *(int*)_Ptr = 0;
                void* ptr2 = *(void**)_Val;
                if (ptr2 != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr2);
                    uint num = *(uint*)_Ptr;
                    if (num != 0)
                    {
                        CNOI_BaseRefCount_Release(num);
                    }
                }
                *(int*)_Ptr = (int)ptr2;
            }
            flag = true;
        }
        finally
        {
            // If anything before flag is set throws, this calls the two-argument delete, whose
            // body in this class is empty, so no memory is freed.
            if (!flag)
            {
                delete((void*)ptr, (void*)_Ptr);
            }
        }
    }

    /// <summary>
    /// Releases the slot's reference and leaves the word and the memory in place.
    /// </summary>
    internal static unsafe void allocator_destroy(std.ref_ptr_allocator* self, ref_ptr* _Ptr)
    {
        uint num = *(uint*)_Ptr;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
    }

    /// <summary>
    /// Makes self hold other's object and returns self for chaining. The AddRef comes first, so
    /// assigning a holder to itself, or to another holder of the same object, does not release the
    /// object before its new reference is counted.
    /// </summary>
    internal static unsafe ref_ptr* ref_ptr_assign(ref_ptr* self, ref_ptr* other)
    {
        void* ptr = *(void**)other;
        if (ptr != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
        }
        uint num = *(uint*)self;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
        *(int*)self = (int)ptr;
        return self;
    }

    internal static unsafe ref_ptr* _Checked_base(ref_ptr** _It, _Unchanged_checked_iterator_base_type_tag __unnamed001)
    {
        return (ref_ptr*)*(int*)_It;
    }

    /// <summary>
    /// Forward version of the slot copy. Source and destination advance separately, and the result
    /// is the destination one past the last slot written; an empty range returns _Dest unchanged.
    /// </summary>
    internal static unsafe ref_ptr* _Copy_opt(ref_ptr* _First, ref_ptr* _Last, ref_ptr* _Dest, std.forward_iterator_tag __unnamed003, _Nonscalar_ptr_iterator_tag __unnamed004, _Range_checked_iterator_tag __unnamed005)
    {
        if (_First != _Last)
        {
            void* ptr;
            uint num;
            do
            {
                ptr = *(void**)_First;
                if (ptr != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
                }
                num = *(uint*)_Dest;
                if (num != 0)
                {
                    CNOI_BaseRefCount_Release(num);
                }
                *(int*)_Dest = (int)ptr;
                _Dest = (ref_ptr*)((byte*)_Dest + 4);
                _First = (ref_ptr*)((byte*)_First + 4);
            }
            while (_First != _Last);
        }
        return _Dest;
    }

    /// <summary>
    /// Copies slots from the back of [_First, _Last) so the written block ends just before _Dest,
    /// and returns the start of that block. Working back to front lets the destination overlap the
    /// later part of the source without reading a slot already overwritten.
    /// </summary>
    internal static unsafe ref_ptr* _Copy_backward_opt(ref_ptr* _First, ref_ptr* _Last, ref_ptr* _Dest, random_access_iterator_tag __unnamed003, _Nonscalar_ptr_iterator_tag __unnamed004, _Range_checked_iterator_tag __unnamed005)
    {
        ref_ptr* ptr = (ref_ptr*)((nint)_Dest - ((nint)_Last - (nint)_First >> 2 << 2));
        ref_ptr* ptr2 = _Dest;
        if (_First != _Last)
        {
            // num is the offset from each destination slot to its source slot, and the loop stops
            // once the source position reaches _First. With 8 source bytes, slots _Dest - 4 and
            // _Dest - 8 are written and _Dest - 8 is returned.
            int num = (int)((nint)_Last - (nint)_Dest);
            void* ptr3;
            uint num2;
            do
            {
                ptr2 = (ref_ptr*)((byte*)ptr2 - 4);
                ptr3 = *(void**)((byte*)ptr2 + num);
                if (ptr3 != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr3);
                }
                num2 = *(uint*)ptr2;
                if (num2 != 0)
                {
                    CNOI_BaseRefCount_Release(num2);
                }
                *(int*)ptr2 = (int)ptr3;
            }
            while ((ref_ptr*)((byte*)ptr2 + num) != _First);
        }
        return ptr;
    }

    /// <summary>
    /// Same steps as allocator_construct for a ref_ptr slot, without an allocator argument.
    /// </summary>
    internal static unsafe void _Construct(ref_ptr* _Ptr, ref_ptr* _Val)
    {
        ref_ptr* ptr = _Ptr;
        bool flag = false;
        try
        {
            if (_Ptr != null)
            {
                *(int*)_Ptr = 0;
                void* ptr2 = *(void**)_Val;
                if (ptr2 != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr2);
                    uint num = *(uint*)_Ptr;
                    if (num != 0)
                    {
                        CNOI_BaseRefCount_Release(num);
                    }
                }
                *(int*)_Ptr = (int)ptr2;
            }
            flag = true;
        }
        finally
        {
            if (!flag)
            {
                delete((void*)ptr, (void*)_Ptr);
            }
        }
    }

    /// <summary>
    /// Releases the held reference and leaves the slot unchanged.
    /// </summary>
    internal static unsafe void _Destroy(ref_ptr* _Ptr)
    {
        uint num = *(uint*)_Ptr;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
    }

    /// <summary>
    /// Releases the held reference, then frees the holder itself when bit 0 of flags is set: flags
    /// 1 releases and frees, flags 0 only releases. self is returned in both cases.
    /// </summary>
    internal static unsafe void* ref_ptr_scalar_deleting_dtor(ref_ptr* self, uint flags)
    {
        uint num = *(uint*)self;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
        if ((flags & 1) != 0)
        {
            delete((void*)self);
        }
        return (void*)self;
    }

    /// <summary>
    /// Moves _Last and _Dest back one slot at a time, assigning in AddRef-then-Release order.
    /// Returns the lowest destination slot written, or _Dest unchanged for an empty range.
    /// </summary>
    internal static unsafe ref_ptr* _Copy_backward_opt(ref_ptr* _First, ref_ptr* _Last, ref_ptr* _Dest, forward_iterator_tag __unnamed003, _Nonscalar_ptr_iterator_tag __unnamed004, _Range_checked_iterator_tag __unnamed005)
    {
        if (_First != _Last)
        {
            void* ptr;
            uint num;
            do
            {
                _Last = (ref_ptr*)((byte*)_Last - 4);
                _Dest = (ref_ptr*)((byte*)_Dest - 4);
                ptr = *(void**)_Last;
                if (ptr != null)
                {
                    CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
                }
                num = *(uint*)_Dest;
                if (num != 0)
                {
                    CNOI_BaseRefCount_Release(num);
                }
                *(int*)_Dest = (int)ptr;
            }
            while (_Last != _First);
        }
        return _Dest;
    }

    /// <summary>
    /// This sets the document's modified flag, which is stored as an int at offset 72. CDocument_IsModified reads
    /// the same field.
    /// </summary>
    internal static unsafe void CDocument_SetModifiedFlag(CDocument* self, int bModified)
    {
        *(int*)((byte*)self + 72) = bModified;
    }

    /// <summary>
    /// Returns the stored int as it is, so a nonzero value passed to CDocument_SetModifiedFlag
    /// comes back unchanged and is not turned into 1.
    /// </summary>
    internal static unsafe int CDocument_IsModified(CDocument* self)
    {
        return *(int*)((byte*)self + 72);
    }

    /// <summary>
    /// Placement delete with an empty body; the construct helpers' finally blocks call it, and it
    /// frees nothing.
    /// </summary>
    internal static unsafe void delete(void* pointer, void* place)
    {
    }

    /// <summary>
    /// Placement form: returns _Where without allocating and ignores the size.
    /// </summary>
    internal static unsafe void* @new(uint __unnamed000, void* _Where)
    {
        return _Where;
    }

    internal static unsafe void* bwn(uint nSize)
    {
        return @new(nSize);
    }

    /// <summary>
    /// Returns true without reading self.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool bwo(MivoZo_CoordinateInput* self)
    {
        return true;
    }

    /// <summary>
    /// Returns a fixed enum value; self is not read.
    /// </summary>
    internal static unsafe NA_FP_InputFunction Input_GetInputFunction(MivoZo_Input_Aussparung* self)
    {
        return NA_FP_InputFunction.NA_FP_INPUT_AUSSPARUNG;
    }

    /// <summary>
    /// This assigns the input-mode value through CBaseEnum_assign and returns self so assignments can be
    /// chained.
    /// </summary>
    internal static unsafe CBaseInputMode.eInputMode* CBaseInputMode_eInputMode_assign(CBaseInputMode.eInputMode* self, CBaseInputMode.eInputMode* other)
    {
        CBaseEnum_assign((CBaseEnum*)self, (CBaseEnum*)other);
        return self;
    }

    /// <summary>
    /// Stores the flag as one signed byte at offset 212, 1 for true and 0 for false.
    /// </summary>
    internal static unsafe void View_SetModify(MivoZo_View* self, [MarshalAs(UnmanagedType.U1)] bool modify)
    {
        *(sbyte*)((byte*)self + 212) = (modify ? ((sbyte)1) : ((sbyte)0));
    }

    /// <summary>
    /// Returns the address of the vector embedded at offset 260 of the document, not a copy.
    /// Changes through the result alter the document's own list, and the pointer is usable only
    /// while the document exists.
    /// </summary>
    internal static unsafe ref_ptr_vector* Doc_GetObjectList(MivoZo_Doc* self)
    {
        return (ref_ptr_vector*)((byte*)self + 260);
    }

    /// <summary>
    /// Same release as the other ref_ptr_dtor overloads: a nonzero first word is released and left
    /// in place.
    /// </summary>
    internal static unsafe void ref_ptr_dtor(qq* self)
    {
        uint num = *(uint*)self;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
    }

    /// <summary>
    /// Same layout and check as the ref_ptr vector_begin; the element pointer refers to 20-byte
    /// identifiers.
    /// </summary>
    internal static unsafe uuid_vector_iterator* vector_begin(uuid_vector* self, uuid_vector_iterator* result)
    {
        void* ptr = *(void**)((byte*)self + 4);
        *(int*)result = 0;
        if ((uint)ptr > *(uint*)((byte*)self + 8))
        {
            _invalid_parameter_noinfo();
        }
        *(int*)result = (int)self;
        *(int*)((byte*)result + 4) = (int)ptr;
        return result;
    }

    /// <summary>
    /// Same as the ref_ptr vector_end, positioned one past the last identifier.
    /// </summary>
    internal static unsafe uuid_vector_iterator* vector_end(uuid_vector* self, uuid_vector_iterator* result)
    {
        void* ptr = *(void**)((byte*)self + 8);
        *(int*)result = 0;
        if (*(uint*)((byte*)self + 4) > (uint)ptr)
        {
            _invalid_parameter_noinfo();
        }
        *(int*)result = (int)self;
        *(int*)((byte*)result + 4) = (int)ptr;
        return result;
    }

    /// <summary>
    /// This passes each 20-byte identifier in [_First, _Last) to CNOI_UUID_dtor and leaves the storage
    /// allocated.
    /// </summary>
    internal static unsafe void vector_Destroy(uuid_vector* self, CNOI_UUID* _First, CNOI_UUID* _Last)
    {
        CNOI_UUID* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                CNOI_UUID_dtor(ptr);
                ptr = (CNOI_UUID*)((byte*)ptr + 20);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Same bounds rule as the ref_ptr iterator: _Ptr may lie anywhere from first to last
    /// inclusive.
    /// </summary>
    internal static unsafe uuid_vector_iterator* vector_iterator_ctor(uuid_vector_iterator* self, CNOI_UUID* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)self = 0;
        if ((CNOI_UUID*)_Pvector == null || *(uint*)((byte*)_Pvector + 4) > (uint)_Ptr || (uint)_Ptr > *(uint*)((byte*)_Pvector + 8))
        {
            _invalid_parameter_noinfo();
        }
        *(int*)self = (int)_Pvector;
        *(int*)((byte*)self + 4) = (int)_Ptr;
        return self;
    }

    /// <summary>
    /// Returns true when the element pointers differ, after checking that both iterators name the
    /// same nonzero container.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool vector_const_iterator_ne(uuid_vector_const_iterator* self, uuid_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return (byte)((*(int*)((byte*)self + 4) == *(int*)((byte*)_Right + 4)) ? 1u : 0u) == 0;
    }

    /// <summary>
    /// Same checks and layout as the uuid vector_iterator_ctor.
    /// </summary>
    internal static unsafe uuid_vector_const_iterator* vector_const_iterator_ctor(uuid_vector_const_iterator* self, CNOI_UUID* _Ptr, std._Container_base* _Pvector)
    {
        *(int*)self = 0;
        if ((CNOI_UUID*)_Pvector == null || *(uint*)((byte*)_Pvector + 4) > (uint)_Ptr || (uint)_Ptr > *(uint*)((byte*)_Pvector + 8))
        {
            _invalid_parameter_noinfo();
        }
        *(int*)self = (int)_Pvector;
        *(int*)((byte*)self + 4) = (int)_Ptr;
        return self;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool vector_const_iterator_eq(uuid_vector_const_iterator* self, uuid_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return *(int*)((byte*)self + 4) == *(int*)((byte*)_Right + 4);
    }

    /// <summary>
    /// Zeroes the first 32-bit word of self and returns self.
    /// </summary>
    internal static unsafe qu* bxg(qu* self)
    {
        *(int*)self = 0;
        return self;
    }

    /// <summary>
    /// This assigns identifiers front to back through CNOI_UUID_assign and returns _Dest + count * 20. For
    /// example, 60 bytes of source is 3 elements, giving _Dest + 60.
    /// </summary>
    internal static unsafe CNOI_UUID* copy(CNOI_UUID* _First, CNOI_UUID* _Last, CNOI_UUID* _Dest)
    {
        // Dividing by 20 and multiplying by 20 rounds a span that is not a whole number of
        // identifiers down before it is added to _Dest.
        CNOI_UUID* ptr = (CNOI_UUID*)(((nint)_Last - (nint)_First) / 20 * 20 + (nint)_Dest);
        CNOI_UUID* ptr2 = _First;
        if (_First != _Last)
        {
            // num is the offset from each source identifier to its destination, so only the source
            // pointer advances, and the loop stops at _Last.
            int num = (int)((nint)_Dest - (nint)_First);
            do
            {
                CNOI_UUID_assign((CNOI_UUID*)((byte*)ptr2 + num), ptr2);
                ptr2 = (CNOI_UUID*)((byte*)ptr2 + 20);
            }
            while (ptr2 != _Last);
        }
        return ptr;
    }

    /// <summary>
    /// Runs CNOI_UUID_dtor on each 20-byte identifier; the allocator is not used and the storage
    /// stays allocated.
    /// </summary>
    internal static unsafe void _Destroy_range(CNOI_UUID* _First, CNOI_UUID* _Last, uuid_allocator* _Al)
    {
        CNOI_UUID* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                CNOI_UUID_dtor(ptr);
                ptr = (CNOI_UUID*)((byte*)ptr + 20);
            }
            while (ptr != _Last);
        }
    }

    internal static unsafe CNOI_UUID* _Checked_base(CNOI_UUID** _It)
    {
        return (CNOI_UUID*)*(int*)_It;
    }

    internal static unsafe random_access_iterator_tag* _Iter_random(random_access_iterator_tag* self, CNOI_UUID** first, CNOI_UUID** last)
    {
        return self;
    }

    internal static unsafe _Nonscalar_ptr_iterator_tag _Ptr_cat(CNOI_UUID** first, CNOI_UUID** last)
    {
        return default(_Nonscalar_ptr_iterator_tag);
    }

    /// <summary>
    /// Same arithmetic and loop as copy: the result is _Dest plus the whole-identifier span.
    /// </summary>
    internal static unsafe CNOI_UUID* _Copy_opt(CNOI_UUID* _First, CNOI_UUID* _Last, CNOI_UUID* _Dest, random_access_iterator_tag __unnamed003, _Nonscalar_ptr_iterator_tag __unnamed004, _Range_checked_iterator_tag __unnamed005)
    {
        CNOI_UUID* ptr = (CNOI_UUID*)(((nint)_Last - (nint)_First) / 20 * 20 + (nint)_Dest);
        CNOI_UUID* ptr2 = _First;
        if (_First != _Last)
        {
            int num = (int)((nint)_Dest - (nint)_First);
            do
            {
                CNOI_UUID_assign((CNOI_UUID*)((byte*)ptr2 + num), ptr2);
                ptr2 = (CNOI_UUID*)((byte*)ptr2 + 20);
            }
            while (ptr2 != _Last);
        }
        return ptr;
    }

    internal static unsafe void _Destroy_range(CNOI_UUID* _First, CNOI_UUID* _Last, uuid_allocator* _Al, _Nonscalar_ptr_iterator_tag __unnamed003)
    {
        if (_First != _Last)
        {
            do
            {
                CNOI_UUID_dtor(_First);
                _First = (CNOI_UUID*)((byte*)_First + 20);
            }
            while (_First != _Last);
        }
    }

    internal static unsafe void allocator_destroy(uuid_allocator* self, CNOI_UUID* _Ptr)
    {
        CNOI_UUID_dtor(_Ptr);
    }

    internal static unsafe CNOI_UUID* _Checked_base(CNOI_UUID** _It, _Unchanged_checked_iterator_base_type_tag __unnamed001)
    {
        return (CNOI_UUID*)*(int*)_It;
    }

    /// <summary>
    /// Forward version: both pointers step by 20, and the result is one past the last identifier
    /// written, or _Dest for an empty range.
    /// </summary>
    internal static unsafe CNOI_UUID* _Copy_opt(CNOI_UUID* _First, CNOI_UUID* _Last, CNOI_UUID* _Dest, forward_iterator_tag __unnamed003, _Nonscalar_ptr_iterator_tag __unnamed004, _Range_checked_iterator_tag __unnamed005)
    {
        if (_First != _Last)
        {
            do
            {
                CNOI_UUID_assign(_Dest, _First);
                _Dest = (CNOI_UUID*)((byte*)_Dest + 20);
                _First = (CNOI_UUID*)((byte*)_First + 20);
            }
            while (_First != _Last);
        }
        return _Dest;
    }

    internal static unsafe void _Destroy(CNOI_UUID* _Ptr)
    {
        CNOI_UUID_dtor(_Ptr);
    }

    /// <summary>
    /// Runs CNOI_UUID_dtor, then frees the identifier's memory when bit 0 of flags is set; the
    /// pointer is returned either way.
    /// </summary>
    internal static unsafe void* CNOI_UUID_scalar_deleting_dtor(CNOI_UUID* self, uint flags)
    {
        CNOI_UUID_dtor(self);
        if ((flags & 1) != 0)
        {
            delete((void*)self);
        }
        return (void*)self;
    }

    /// <summary>
    /// Passes the 32-bit value stored at offset 32 of the window object to the Win32 UpdateWindow
    /// function as the window handle.
    /// </summary>
    internal static unsafe void CWnd_UpdateWindow(CWnd* self)
    {
        UpdateWindow(*(int*)((byte*)self + 32));
    }

    internal static unsafe NA_FP_InputFunction Input_GetInputFunction(MivoZo_Input_Bettungsb* self)
    {
        return NA_FP_InputFunction.NA_FP_INPUT_BETTUNGSB;
    }

    /// <summary>
    /// Counts 20-byte identifiers between first and last, so 100 bytes gives 5; a vector with no
    /// storage gives 0.
    /// </summary>
    internal static unsafe uint vector_size(uuid_vector* self)
    {
        uint num = *(uint*)((byte*)self + 4);
        uint result;
        if (num == 0u)
        {
            result = default(uint);
        }
        else
        {
            result = (uint)((*(nint*)((byte*)self + 8) - (nint)num) / 20);
        }
        return result;
    }

    /// <summary>
    /// Positions 0 to size - 1 pass the check. The address is first + _Pos * 20, so position 3 is
    /// 60 bytes in.
    /// </summary>
    internal static unsafe CNOI_UUID* vector_at(uuid_vector* self, uint _Pos)
    {
        uint num = *(uint*)((byte*)self + 4);
        if (num == 0 || _Pos >= (uint)((*(nint*)((byte*)self + 8) - (nint)num) / 20))
        {
            _invalid_parameter_noinfo();
        }
        return (CNOI_UUID*)(*(int*)((byte*)self + 4) + (int)(_Pos * 20));
    }

    /// <summary>
    /// Releases a nonzero first word and leaves it in place.
    /// </summary>
    internal static unsafe void ref_ptr_dtor(rc* self)
    {
        uint num = *(uint*)self;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
    }

    /// <summary>
    /// Releases a nonzero first word and leaves it in place.
    /// </summary>
    internal static unsafe void ref_ptr_dtor(rd* self)
    {
        uint num = *(uint*)self;
        if (num != 0)
        {
            CNOI_BaseRefCount_Release(num);
        }
    }

    /// <summary>
    /// Counts 20-byte slots from first to end of storage at offset 12, so 200 bytes gives 10.
    /// </summary>
    internal static unsafe uint vector_capacity(uuid_vector* self)
    {
        uint num = *(uint*)((byte*)self + 4);
        uint result;
        if (num == 0u)
        {
            result = default(uint);
        }
        else
        {
            result = (uint)((*(nint*)((byte*)self + 12) - (nint)num) / 20);
        }
        return result;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ref_ptr_IsNull(rc* self)
    {
        int result = 0;
        if (*(int*)self == 0)
        {
            result = 1;
        }
        return (byte)result != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ref_ptr_IsNull(qq* self)
    {
        int result = 0;
        if (*(int*)self == 0)
        {
            result = 1;
        }
        return (byte)result != 0;
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool ref_ptr_IsNull(rd* self)
    {
        int result = 0;
        if (*(int*)self == 0)
        {
            result = 1;
        }
        return (byte)result != 0;
    }

    /// <summary>
    /// Element distance for 20-byte identifiers: 60 bytes apart gives 3, and a reversed pair gives
    /// -3.
    /// </summary>
    internal static unsafe int vector_iterator_minus(uuid_vector_iterator* self, uuid_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return (*(int*)((byte*)self + 4) - *(int*)((byte*)_Right + 4)) / 20;
    }

    /// <summary>
    /// 214748364 is the largest count whose byte size, count * 20 = 4294967280, fits in 32 bits;
    /// one more would need 4294967300.
    /// </summary>
    internal static unsafe uint vector_max_size(uuid_vector* self)
    {
        return 214748364u;
    }

    internal static unsafe void allocator_deallocate(uuid_allocator* self, CNOI_UUID* _Ptr, uint __unnamed001)
    {
        delete((void*)_Ptr);
    }

    internal static unsafe int vector_const_iterator_minus(uuid_vector_const_iterator* self, uuid_vector_const_iterator* _Right)
    {
        if (*(uint*)self == 0u || (nint)(*(uint*)self) != *(int*)_Right)
        {
            _invalid_parameter_noinfo();
        }
        return (*(int*)((byte*)self + 4) - *(int*)((byte*)_Right + 4)) / 20;
    }

    /// <summary>
    /// Same limit as the uuid vector_max_size.
    /// </summary>
    internal static unsafe uint allocator_max_size(uuid_allocator* self)
    {
        return 214748364u;
    }

    /// <summary>
    /// This assigns *_Val to every identifier in the range through CNOI_UUID_assign.
    /// </summary>
    internal static unsafe void fill(CNOI_UUID* _First, CNOI_UUID* _Last, CNOI_UUID* _Val)
    {
        CNOI_UUID* ptr = _First;
        if (_First != _Last)
        {
            do
            {
                CNOI_UUID_assign(ptr, _Val);
                ptr = (CNOI_UUID*)((byte*)ptr + 20);
            }
            while (ptr != _Last);
        }
    }

    /// <summary>
    /// Assigns identifiers back to front so the destination may overlap the later part of the
    /// source, and returns the destination start, _Dest minus the whole-identifier span.
    /// </summary>
    internal static unsafe CNOI_UUID* copy_backward(CNOI_UUID* _First, CNOI_UUID* _Last, CNOI_UUID* _Dest)
    {
        CNOI_UUID* ptr = (CNOI_UUID*)((nint)_Dest - ((nint)_Last - (nint)_First) / 20 * 20);
        CNOI_UUID* ptr2 = _Last;
        if (_First != _Last)
        {
            // num is the offset from source to destination; each step moves the source back 20
            // bytes before assigning.
            int num = (int)((nint)_Dest - (nint)_Last);
            do
            {
                ptr2 = (CNOI_UUID*)((byte*)ptr2 - 20);
                CNOI_UUID_assign((CNOI_UUID*)((byte*)ptr2 + num), ptr2);
            }
            while (ptr2 != _First);
        }
        return ptr;
    }

    /// <summary>
    /// Same as fill, but advances _First itself.
    /// </summary>
    internal static unsafe void _Fill(CNOI_UUID* _First, CNOI_UUID* _Last, CNOI_UUID* _Val)
    {
        if (_First != _Last)
        {
            do
            {
                CNOI_UUID_assign(_First, _Val);
                _First = (CNOI_UUID*)((byte*)_First + 20);
            }
            while (_First != _Last);
        }
    }

    /// <summary>
    /// Only the type of the returned value matters; nothing is read from the iterator.
    /// </summary>
    internal static unsafe _Undefined_move_tag _Move_cat(CNOI_UUID** iterator)
    {
        return default(_Undefined_move_tag);
    }

    /// <summary>
    /// Same steps as copy_backward; each identifier is assigned with CNOI_UUID_assign, not moved.
    /// </summary>
    internal static unsafe CNOI_UUID* _Move_backward_opt(CNOI_UUID* _First, CNOI_UUID* _Last, CNOI_UUID* _Dest, random_access_iterator_tag _First_dest_cat, _Undefined_move_tag __unnamed004, _Range_checked_iterator_tag __unnamed005)
    {
        CNOI_UUID* ptr = (CNOI_UUID*)((nint)_Dest - ((nint)_Last - (nint)_First) / 20 * 20);
        CNOI_UUID* ptr2 = _Last;
        if (_First != _Last)
        {
            int num = (int)((nint)_Dest - (nint)_Last);
            do
            {
                ptr2 = (CNOI_UUID*)((byte*)ptr2 - 20);
                CNOI_UUID_assign((CNOI_UUID*)((byte*)ptr2 + num), ptr2);
            }
            while (ptr2 != _First);
        }
        return ptr;
    }

    /// <summary>
    /// This constructs an identifier in place from *_Val through CNOI_UUID_ctor. A null _Ptr is skipped. If
    /// construction throws, only the no-op placement delete runs.
    /// </summary>
    internal static unsafe void allocator_construct(uuid_allocator* self, CNOI_UUID* _Ptr, CNOI_UUID* _Val)
    {
        CNOI_UUID* ptr = _Ptr;
        bool flag = false;
        try
        {
            if (_Ptr != null)
            {
                CNOI_UUID_ctor(_Ptr, _Val);
            }
            flag = true;
        }
        finally
        {
            // If CNOI_UUID_ctor throws, flag stays false and this runs the empty placement delete.
            if (!flag)
            {
                delete((void*)ptr, (void*)_Ptr);
            }
        }
    }
}
