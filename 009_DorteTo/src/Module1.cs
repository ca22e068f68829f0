/*
 * Declares the native entry points and the pinned static state that the rest of this partial class
 * uses to reach the DorteTo library and unmanaged code in the same module. Most members are
 * DllImport stubs that pass raw pointers, so managed callers own the lifetime of every buffer and
 * native object they hand over, and the Construct/Destruct, Create/Destroy and Load/Unload imports
 * come in pairs that act on the same pointer. ThisCall imports take the native object they work on
 * as their first argument, while Cdecl and StdCall imports are free functions. The declarations
 * marked only with MethodImpl Unmanaged name no library and bind to unmanaged code in this same
 * module. The FixedAddressValueType fields stay at one address so native code can keep pointers to
 * them across calls.
 */
using Microsoft.VisualC;
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module1
{
   /// <summary>
   /// An int at one fixed address for the life of the application domain, so an int* taken to it
   /// stays valid after the call returns; that is what InterlockedIncrement or InterlockedExchange
   /// need if native code keeps the pointer. Without the attribute the field could move and leave
   /// such a pointer stale.
   /// </summary>
   [FixedAddressValueType]
   internal static int pendingCount;

   /// <summary>
   /// Pinned like the other static fields, and typed as b.Progress.State as it stands. Native code
   /// may keep a pointer to this value between calls because its address never changes.
   /// </summary>
   [FixedAddressValueType]
   internal static b.Progress.State currentProgressState;

   /// <summary>
   /// A managed bool is one byte in memory, so native code that reads this pinned field through a
   /// pointer must read a single byte, not a four-byte BOOL.
   /// </summary>
   [FixedAddressValueType]
   internal static bool isBusy;

   /// <summary>
   /// One of four separate pinned fields of type b.Progress.State; each is its own copy, so writing
   /// one leaves the other three unchanged.
   /// </summary>
   [FixedAddressValueType]
   internal static b.Progress.State lastProgressState;

   /// <summary>
   /// A pinned int like pendingCount; the two are separate, and a native pointer taken to one never
   /// reaches the other.
   /// </summary>
   [FixedAddressValueType]
   internal static int retryCount;

   /// <summary>
   /// Pinned copy of type b.Progress.State, kept apart from currentProgressState, lastProgressState
   /// and finalState.
   /// </summary>
   [FixedAddressValueType]
   internal static b.Progress.State pendingState;

   /// <summary>
   /// The last of the four pinned b.Progress.State fields; its address is fixed like the rest.
   /// </summary>
   [FixedAddressValueType]
   internal static b.Progress.State finalState;

   /// <summary>
   /// Pinned field of type b.u, used as it stands; its fixed address lets native code hold a
   /// pointer to it.
   /// </summary>
   [FixedAddressValueType]
   internal static b.u unitSettings;

   /// <summary>
   /// No DllImport here: MethodImpl Unmanaged marks the body as native code in this module, and
   /// PreserveSig passes the returned void* back unchanged with no HRESULT-to-exception
   /// translation.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* _getFiberPtrId();

   /// <summary>
   /// Cdecl means the caller pops the argument after the call. SetLastError makes the marshaller
   /// record the thread's last error right after the call, so Marshal.GetLastWin32Error can read it
   /// later in managed code.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void _amsg_exit(int p0);

   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public static extern void __security_init_cookie();

   /// <summary>
   /// StdCall means the callee removes its argument from the stack. p0 is unsigned, so a managed
   /// int must be cast, and a negative value wraps: -1 becomes 4294967295.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void Sleep(uint p0);

   /// <summary>
   /// No CharSet is given, so p0 goes across as a null-terminated narrow-character copy that the
   /// marshaller frees after the call; native code must not keep that pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void LogException(string p0, Exception p1);

   /// <summary>
   /// Same string marshalling as LogException: a temporary narrow copy that exists only for the
   /// call, and a null managed string arrives as a null pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void LogMessage(string p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void RunModuleStartup();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void ChainException(Exception p0, Exception p1);

   /// <summary>
   /// The marshaller turns p0 into a native function pointer. That pointer works only while the
   /// delegate object stays reachable from managed code, so the caller must hold a reference for as
   /// long as native code may call it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void RegisterExitHandler(EventHandler p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void _cexit();

   /// <summary>
   /// Takes and returns an untyped pointer. Under the standard CRT pair, a value encoded here is
   /// only meaningful after _decode_pointer, and an encoded null is compared against _encoded_null,
   /// not against zero.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* _encode_pointer(void* p0);

   /// <summary>
   /// Counterpart of _encode_pointer; passing a pointer that was never encoded gives an unrelated
   /// address under the standard CRT pair.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* _decode_pointer(void* p0);

   /// <summary>
   /// Gives the encoded form of null, which the standard CRT pair does not define as zero; checks
   /// for "no pointer stored" compare against this result.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* _encoded_null();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void terminate();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int __FrameUnwindFilter(_EXCEPTION_POINTERS* p0);

   /// <summary>
   /// ThisCall passes p0 as the object the native method works on, the C++ this pointer, so p0 must
   /// point at storage for a PointerSlot before the call. There are three overloads: this one with
   /// no source, one from a narrow C string, and one copying another PointerSlot.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* ConstructString(PointerSlot* p0);

   /// <summary>
   /// Counterpart of all three ConstructString overloads. After it the PointerSlot storage may be
   /// freed or reused, but it must not go to AssignString, AppendString or other string imports
   /// again until it is constructed anew.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructString(PointerSlot* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void AfxThrowInvalidArgException();

   /// <summary>
   /// Returns a uint with no arguments; StdCall only decides that the callee cleans the stack,
   /// which here holds nothing.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern uint GetVersion();

   /// <summary>
   /// char* is a UTF-16 code-unit pointer, which matches the W-suffixed imports. Under the standard
   /// CRT contract, p1 is the destination capacity in characters including the terminator: a
   /// char[260] buffer goes with p1 = 260.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int wcscpy_s(char* p0, uint p1, char* p2);

   /// <summary>
   /// sbyte* marks the narrow A variants and char* the wide W ones. Under the Win32 contract these
   /// names carry, p3 and p5 are lengths in narrow characters, and -1 means the text runs to its
   /// terminator.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int CompareStringA(uint p0, uint p1, sbyte* p2, int p3, sbyte* p4, int p5);

   /// <summary>
   /// Both arguments are wide null-terminated strings; the int result is negative, zero or positive
   /// in the usual C comparison style under the Win32 contract.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int lstrcmpiW(char* p0, char* p1);

   /// <summary>
   /// Takes a BSTR as char*. The result counts bytes, not characters, so a BSTR holding five UTF-16
   /// characters reports 10.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern uint SysStringByteLen(char* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void AfxThrowOleException(int p0);

   /// <summary>
   /// Under the Win32 contract the conversion happens in place in the buffer p0 points at, so the
   /// buffer must be writable and stay fixed during the call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* CharUpperA(sbyte* p0);

   /// <summary>
   /// Narrow counterpart of lstrcmpiW; both strings must be null-terminated narrow text.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int lstrcmpiA(sbyte* p0, sbyte* p1);

   /// <summary>
   /// Returns the code as a uint. Managed code usually reads the value that SetLastError captured
   /// through Marshal.GetLastWin32Error.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern uint GetLastError();

   /// <summary>
   /// p0 must not move during the call: a FixedAddressValueType static, a fixed block or native
   /// memory all qualify. The result is the value that was there before the swap: if the target
   /// holds 3 and p1 is 0, the call returns 3 and leaves 0.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int InterlockedExchange(int* p0, int p1);

   /// <summary>
   /// Wide in-place lower-casing under the Win32 contract; p0 must point at writable UTF-16 text.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern char* CharLowerW(char* p0);

   /// <summary>
   /// Under the Win32 contract p4 gets one ushort per input character, so it must hold at least p3
   /// elements, or the whole text plus terminator when p3 is -1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetStringTypeExA(uint p0, uint p1, sbyte* p2, int p3, ushort* p4);

   /// <summary>
   /// Counts UTF-16 units up to the terminator, leaving the terminator out: "abc" gives 3.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int lstrlenW(char* p0);

   /// <summary>
   /// Under the Win32 contract a call with p5 = 0 writes nothing to p4 and returns the size needed
   /// in wide characters. A first call can size the buffer and a second fills it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int MultiByteToWideChar(uint p0, uint p1, sbyte* p2, int p3, char* p4, int p5);

   /// <summary>
   /// Under the Win32 contract the result is 1, 2 or 3 for less, equal or greater, and 0 on
   /// failure; subtracting 2 gives the C-style sign.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int CompareStringW(uint p0, uint p1, char* p2, int p3, char* p4, int p5);

   /// <summary>
   /// Under the Win32 contract, a too-small buffer makes the call return the needed size including
   /// the terminator, a fitting buffer gives the copied length without it, and 0 means the variable
   /// is missing or the call failed.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern uint GetEnvironmentVariableA(sbyte* p0, sbyte* p1, uint p2);

   /// <summary>
   /// Under the standard CRT contract the block is resized to p1 * p2 bytes and new bytes are
   /// zeroed. On success the old pointer is invalid; on a null result the old block is still owned
   /// by the caller.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* _recalloc(void* p0, uint p1, uint p2);

   /// <summary>
   /// Wide counterpart of GetStringTypeExA; p4 still needs one ushort per input character.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetStringTypeExW(uint p0, uint p1, char* p2, int p3, ushort* p4);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* CharLowerA(sbyte* p0);

   /// <summary>
   /// p6 is an optional narrow default character and p7 an int* flag the call sets when that
   /// default was used; int* is four bytes, matching a Win32 BOOL.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int WideCharToMultiByte(uint p0, uint p1, char* p2, int p3, sbyte* p4, int p5, sbyte* p6, int* p7);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void AfxThrowMemoryException();

   /// <summary>
   /// Wide in-place upper-casing; the buffer has to be writable.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern char* CharUpperW(char* p0);

   /// <summary>
   /// Builds a BSTR from p1 bytes at p0 and returns it as char*; SysStringByteLen on the result
   /// reports p1 again.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern char* SysAllocStringByteLen(sbyte* p0, uint p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern int _resetstkoflw();

   /// <summary>
   /// p0 is the destination and p1 the source. Under the OLE contract the destination is cleared
   /// before the copy, so it must hold a valid VARIANT first, for example one set up by
   /// VariantInit. The int is an HRESULT, where negative means failure.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int VariantCopy(tagVARIANT* p0, tagVARIANT* p1);

   /// <summary>
   /// The size is a uint, so no request can reach 4 GB. Memory from here belongs with free, not
   /// with delete or HeapFree.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* malloc(uint p0);

   /// <summary>
   /// Allocates p0 * p1 zeroed bytes: 10 elements of 8 bytes give 80 bytes. Free it with free.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* calloc(uint p0, uint p1);

   /// <summary>
   /// Under the standard C contract a null p0 does nothing; any other pointer must come from
   /// malloc, calloc or _recalloc, and be freed once.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void free(void* p0);

   /// <summary>
   /// Narrow counterpart of lstrlenW, counting bytes up to the terminator.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int lstrlenA(sbyte* p0);

   /// <summary>
   /// Wide form of GetEnvironmentVariableA, so sizes count UTF-16 units instead of bytes.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern uint GetEnvironmentVariableW(char* p0, char* p1, uint p2);

   /// <summary>
   /// Bound to native code in this module. MarshalAs U1 makes the result a single byte, which
   /// matches a C++ bool; without it the default marshalling would read a four-byte BOOL.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool selectDocument(WindowHandle* p0, ArrayData* p1, PlanBasisElement_Ladetyp_t p2, DokumentAufPlan_t* p3);

   /// <summary>
   /// p3 is an out slot: pass the address of a local NbsNode* that the native code may fill, such
   /// as &amp;node where node is declared NbsNode*.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int selectNbsNode(WindowHandle* p0, ArrayData* p1, NbsBuildingStructure* p2, NbsNode** p3);

   /// <summary>
   /// Both flags cross as single bytes because of MarshalAs U1, so C++ bool parameters line up.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void RemoveSubnodesReferencedByLevelModel(sbyte* p0, NbsBuildingStructure* p1, [MarshalAs(UnmanagedType.U1)] bool p2, [MarshalAs(UnmanagedType.U1)] bool p3);

   /// <summary>
   /// Takes the same arguments as selectDocument but returns a CadData* instead of a flag.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CadData* selectDocumentData(WindowHandle* p0, ArrayData* p1, PlanBasisElement_Ladetyp_t p2, DokumentAufPlan_t* p3);

   /// <summary>
   /// Returns a narrow C string pointer. new string(sbyte*) or Marshal.PtrToStringAnsi copies the
   /// characters up to the terminator into a managed string.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* get_PRJ_BIM_Path();

   /// <summary>
   /// p2 is an out double: pass the address of a local double. The bool result is one byte because
   /// of MarshalAs U1.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool ReadDocumentValue(ArrayData* p0, sbyte* p1, double* p2);

   /// <summary>
   /// ThisCall on storage for an XML_SERVER.CXMLServiceSettings; DestructServiceSettings undoes it,
   /// and LoadServiceSettings takes the constructed object as its first argument.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern XML_SERVER.CXMLServiceSettings* ConstructServiceSettings(XML_SERVER.CXMLServiceSettings* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructServiceSettings(XML_SERVER.CXMLServiceSettings* p0);

   /// <summary>
   /// ThisCall on an ATL.cr object; the same receiver type is taken by GetStringBufferSized,
   /// GetStringLength and IsStringEmpty, and the result is a narrow pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetStringBuffer(ATL.cr* p0);

   /// <summary>
   /// Like GetStringBuffer but with an int length in p1, passed through unchanged.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetStringBufferSized(ATL.cr* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetStringLength(ATL.cr* p0);

   /// <summary>
   /// Second ConstructString overload, building from the narrow C string in p1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* ConstructString(PointerSlot* p0, sbyte* p1);

   /// <summary>
   /// std.jy is used as it stands. There are two constructor overloads, from a narrow C string and
   /// from another std.jy; DestructStdString undoes both, and AssignStdString replaces the content
   /// of an object already constructed.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* ConstructStdString(std.jy* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* ConstructStdString(std.jy* p0, std.jy* p1);

   /// <summary>
   /// Ends a std.jy that one of the ConstructStdString overloads started; a std.jy that was only
   /// assigned and never constructed is not a valid argument.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructStdString(std.jy* p0);

   /// <summary>
   /// Overload that copies the content from another std.jy. Both objects must already be
   /// constructed, and p0 keeps its own storage.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* AssignStdString(std.jy* p0, std.jy* p1);

   /// <summary>
   /// Overload that takes a narrow C string as the new content.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* AssignStdString(std.jy* p0, sbyte* p1);

   /// <summary>
   /// Returns a narrow pointer read from the std.jy in p0; new string(sbyte*) turns it into a
   /// managed copy.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetStdStringChars(std.jy* p0);

   /// <summary>
   /// Counterpart of ConstructTextContainer; both act on a std.me pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructTextContainer(std.me* p0);

   /// <summary>
   /// Takes two PointerWrapper pointers and returns one. The order of p0 and p1 is as declared,
   /// with the receiver first because of ThisCall.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerWrapper* CopyPointerWrapper(PointerWrapper* p0, PointerWrapper* p1);

   /// <summary>
   /// ThisCall on std.lu storage with one int argument.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.lu* ConstructCounter(std.lu* p0, int p1);

   /// <summary>
   /// ThisCall on std.me storage with two int arguments; DestructTextContainer is the counterpart.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.me* ConstructTextContainer(std.me* p0, int p1, int p2);

   /// <summary>
   /// Reads from the std.me in p0 into the std.jy in p1, which the caller must construct first, and
   /// returns a std.jy pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetTextContainerString(std.me* p0, std.jy* p1);

   /// <summary>
   /// Same shape as CopyPointerWrapper, for ValueWrapper.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern ValueWrapper* CopyValueWrapper(ValueWrapper* p0, ValueWrapper* p1);

   /// <summary>
   /// Cdecl free function over a CadData; it returns an int, while GetArrayIdAdresse returns a
   /// pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetArrayOffsetAdresse(CadData* p0);

   /// <summary>
   /// The @ lets C# use the keyword new as a method name. The @ is not part of the name, so the
   /// entry point the import looks for is new. Memory from here belongs with delete.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* @new(uint p0);

   /// <summary>
   /// Takes two CadData pointers; MOVE_TO_NEXT_ELEMENT takes one, so a walk starts here and
   /// continues with the single-argument call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int MOVE_TO_FIRST_ELEMENT(CadData* p0, CadData* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern int __CxxQueryExceptionSize();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int __CxxDetectRethrow(void* p0);

   /// <summary>
   /// Returns the NA_BitmapContainer that LoadBitmap, LoadIcon and GetBitmapSize take as their
   /// ThisCall receiver.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NA_BitmapContainer* GetBitmapContainer();

   /// <summary>
   /// ThisCall on the container from GetBitmapContainer. The uint, NA_BitmapSize, uint and int
   /// arguments pass through unchanged, and the result is an HBITMAP__* handle.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern HBITMAP__* LoadBitmap(NA_BitmapContainer* p0, uint p1, NA_BitmapSize p2, uint p3, int p4);

   /// <summary>
   /// Cdecl, taking one CadData; it continues the walk that MOVE_TO_FIRST_ELEMENT starts.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int MOVE_TO_NEXT_ELEMENT(CadData* p0);

   /// <summary>
   /// Takes a pointer to a _RTL_CRITICAL_SECTION. Under the Win32 contract the section must not be
   /// in use by any thread when it is deleted.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DeleteCriticalSection(_RTL_CRITICAL_SECTION* p0);

   /// <summary>
   /// p2 is a single narrow character passed by value as sbyte, and p1 is an int passed beside the
   /// narrow string in p0.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int FileNameValidator(sbyte* p0, int p1, sbyte p2);

   /// <summary>
   /// Under the standard CRT contract p1 is the full capacity of p0 in bytes, existing text and
   /// terminator included. Example: a 16-byte buffer holding "abc" uses 4 bytes, so at most 12 more
   /// characters fit.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int strcat_s(sbyte* p0, uint p1, sbyte* p2);

   /// <summary>
   /// Cdecl, filling the DokumentAufPlan_t that p0 points at from the int in p1; the struct must
   /// stay fixed in memory during the call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int FillPlanElementOrXrefDocumentFromTbNr(DokumentAufPlan_t* p0, int p1);

   /// <summary>
   /// Takes a CadData and a narrow C string that is read during the call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void AddFilterstringToDatenmenge(CadData* p0, sbyte* p1);

   /// <summary>
   /// First of thirteen GetText imports, GetText1 to GetText13, each taking and returning a std.jy
   /// pointer under Cdecl; the std.jy passed in has to be valid storage.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText1(std.jy* p0);

   /// <summary>
   /// Getter of the first of six PlanePairValue pairs on CNOI_ArchFreePlanePairStyle. In each pair
   /// the getter returns a double, and the setter overload takes a double* that points at the new
   /// value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double PlanePairValue1(CNOI_ArchFreePlanePairStyle* p0);

   /// <summary>
   /// Setter overload: p1 points at the value instead of carrying it, so pass the address of a
   /// local double, for example &amp;v.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void PlanePairValue1(CNOI_ArchFreePlanePairStyle* p0, double* p1);

   /// <summary>
   /// Getter for the second value; same ThisCall receiver as PlanePairValue1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double PlanePairValue2(CNOI_ArchFreePlanePairStyle* p0);

   /// <summary>
   /// Setter for the second value; p1 is a pointer to the new double.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void PlanePairValue2(CNOI_ArchFreePlanePairStyle* p0, double* p1);

   /// <summary>
   /// Getter for the third value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double PlanePairValue3(CNOI_ArchFreePlanePairStyle* p0);

   /// <summary>
   /// Setter for the third value, taking a pointer like the other setters.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void PlanePairValue3(CNOI_ArchFreePlanePairStyle* p0, double* p1);

   /// <summary>
   /// Getter for the fourth value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double PlanePairValue4(CNOI_ArchFreePlanePairStyle* p0);

   /// <summary>
   /// Setter for the fourth value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void PlanePairValue4(CNOI_ArchFreePlanePairStyle* p0, double* p1);

   /// <summary>
   /// Getter for the fifth value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double PlanePairValue5(CNOI_ArchFreePlanePairStyle* p0);

   /// <summary>
   /// Setter for the fifth value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void PlanePairValue5(CNOI_ArchFreePlanePairStyle* p0, double* p1);

   /// <summary>
   /// Getter for the sixth and last value of the pair set.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double PlanePairValue6(CNOI_ArchFreePlanePairStyle* p0);

   /// <summary>
   /// Setter for the sixth value; like the other five setters it reads the double through p1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void PlanePairValue6(CNOI_ArchFreePlanePairStyle* p0, double* p1);

   /// <summary>
   /// Returns a narrow C string; copy it with new string(sbyte*) before another call can change it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetLastErrorString();

   /// <summary>
   /// StdCall with two raw pointers: the object in p0 and its _s__ThrowInfo in p1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void _CxxThrowException(void* p0, _s__ThrowInfo* p1);

   /// <summary>
   /// Turns a raw GDI handle into a CGdiObject*, which DeleteGdiObject takes as its ThisCall
   /// receiver.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CGdiObject* GdiObjectFromHandle(void* p0);

   /// <summary>
   /// ThisCall on the CGdiObject from GdiObjectFromHandle; the int result follows the Win32 BOOL
   /// shape.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int DeleteGdiObject(CGdiObject* p0);

   /// <summary>
   /// Takes a CadData. Of the imports that return CadData*, CreateTeilbildDatenmenge has its own
   /// DestroyTeilbildDatenmenge with an extra double* argument.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestroyCadData(CadData* p0);

   /// <summary>
   /// Returns a CNOI_RuntimeClass*, the type IsKindOf takes as its second argument.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CNOI_RuntimeClass* GetRuntimeClass1();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText2(std.jy* p0);

   /// <summary>
   /// ThisCall on a CNOI_ArchFreePlanePair, with the mj pointer in p1 as the target; mj is used as
   /// it stands.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern mj* GetPlanePairStyle(CNOI_ArchFreePlanePair* p0, mj* p1);

   /// <summary>
   /// NbsNode navigation: GetParentNode goes up, GetNodeStructure reaches the owning
   /// NbsBuildingStructure, and GetChildNodes gives an NbsNodes list that GetNodeCount and
   /// GetNodeAt read.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsNode* GetParentNode(NbsNode* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsBuildingStructure* GetNodeStructure(NbsNode* p0);

   /// <summary>
   /// Returns the NbsNodes collection taken by GetNodeCount, AddNode, GetNodeAt and RemoveNode.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsNodes* GetChildNodes(NbsNode* p0);

   /// <summary>
   /// Returns the attribute collection that AddInternalAttribute, FindInternalAttribute and
   /// RemoveInternalAttribute work on.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsInternalAttributes* GetNodeInternalAttributes(NbsNode* p0);

   /// <summary>
   /// Returns a raw double* into native data; reads and writes through it go straight to native
   /// memory, and the garbage collector does not track it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double* GetArray(CadData* p0);

   /// <summary>
   /// CBimTbSelection lifecycle: ConstructTbSelection, then ClearTbSelection or LoadTbSelection,
   /// GetTbSelectionCount and ShowTbSelection, and finally DestructTbSelection on the same pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CBimTbSelection* ConstructTbSelection(CBimTbSelection* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructTbSelection(CBimTbSelection* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void ClearTbSelection(CBimTbSelection* p0);

   /// <summary>
   /// Fills the selection in p0 from an ArrayData; the int result is passed through as the native
   /// code returns it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int LoadTbSelection(CBimTbSelection* p0, ArrayData* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetTbSelectionCount(CBimTbSelection* p0);

   /// <summary>
   /// ThisCall on the selection, with the owner window in p1 as a WindowHandle*.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void ShowTbSelection(CBimTbSelection* p0, WindowHandle* p1);

   /// <summary>
   /// Builds a CadData* from an ArrayData; getCadData_ArrayData goes the other way, from a CadData
   /// to its ArrayData.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CadData* CreateCadDataAusArrayData(ArrayData* p0);

   /// <summary>
   /// Narrow path in p0. Under the Win32 contract each successful load adds a reference to the
   /// module, and FreeLibrary releases one, so loads and frees must balance.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern HINSTANCE__* LoadLibraryA(sbyte* p0);

   /// <summary>
   /// First of three no-argument getters, GetNumericSetting1 to GetNumericSetting3, each returning
   /// a double under Cdecl.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern double GetNumericSetting1();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern double GetNumericSetting2();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern double GetNumericSetting3();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void __CxxUnregisterExceptionObject(void* p0, int p1);

   /// <summary>
   /// delete is not a C# keyword, so this name needs no @, unlike new. Memory passed here should
   /// come from new.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void delete(void* p0);

   /// <summary>
   /// Under the standard CRT contract p1 is the capacity of p0 in bytes including the terminator;
   /// copying "abcd" needs p1 of at least 5.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int strcpy_s(sbyte* p0, uint p1, sbyte* p2);

   /// <summary>
   /// ThisCall on an NbsNodes list. The index taken by GetNodeAt is passed through unchanged, with
   /// no range check on the managed side.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetNodeCount(NbsNodes* p0);

   /// <summary>
   /// Adds the node in p1 to the list in p0; the int result is passed through.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int AddNode(NbsNodes* p0, NbsNode* p1);

   /// <summary>
   /// Returns the node at index p1 of the list in p0, as an NbsNode* the caller does not own
   /// through this call alone.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsNode* GetNodeAt(NbsNodes* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

   /// <summary>
   /// Unlike most constructors here this is Cdecl, so p0 is an ordinary first argument on the stack
   /// rather than a this pointer. There are two overloads, empty and from a std.jy, and
   /// DestructPathValue ends both.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern mn* ConstructPathValue(mn* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern mn* ConstructPathValue(mn* p0, std.jy* p1);

   /// <summary>
   /// Cdecl counterpart of both ConstructPathValue overloads.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructPathValue(mn* p0);

   /// <summary>
   /// Takes an untyped pointer; AllocateObject is the import that returns memory of this shape.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void FreeObject(void* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText3(std.jy* p0);

   /// <summary>
   /// Group of ThisCall imports on CNOI_NullReferenceException: construct from a std.jy, read its
   /// runtime class, format or read its text, get or set a detail, and destruct.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CNOI_RuntimeClass* GetNullReferenceRuntimeClass(CNOI_NullReferenceException* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* FormatNullReferenceMessage(CNOI_NullReferenceException* p0, std.jy* p1);

   /// <summary>
   /// ThisCall on exception storage in p0, with the std.jy in p1 giving the text;
   /// DestructNullReferenceException is the counterpart.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CNOI_NullReferenceException* ConstructNullReferenceException(CNOI_NullReferenceException* p0, std.jy* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructNullReferenceException(CNOI_NullReferenceException* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetNullReferenceText(CNOI_NullReferenceException* p0);

   /// <summary>
   /// Setter overload of NullReferenceDetail; the one-argument overload returns the current value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void NullReferenceDetail(CNOI_NullReferenceException* p0, std.jy* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* NullReferenceDetail(CNOI_NullReferenceException* p0);

   /// <summary>
   /// Cdecl construction of the mq block in p0; mq is used as it stands.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern mq* ConstructSettingsBlock(mq* p0);

   /// <summary>
   /// Fills the EFS_ergebnis that p2 points at; free_EFS_ergebnis_t takes the same type and
   /// releases what was filled in.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int NDW_FileOpenDialog(ArrayData* p0, int p1, EFS_ergebnis* p2);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void _invalid_parameter_noinfo();

   /// <summary>
   /// Takes a CadData, an untyped pointer and two ints; ALL_NDW_Load takes an ArrayData, an untyped
   /// pointer and a narrow string.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ALL_NDW_Unload(CadData* p0, void* p1, int p2, int p3);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int holeErstesNicht50er_2(ArrayData* p0, int p1);

   /// <summary>
   /// Owner window in p0, narrow text and caption in p1 and p2, and style flags in p3; the int
   /// result passes the native return value through.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int MessageBoxA(WindowHandle* p0, sbyte* p1, sbyte* p2, uint p3);

   /// <summary>
   /// Eight arguments in declared order; p7 is an int* out slot, so pass the address of a local
   /// int. The returned CadData* goes back through DestroyTeilbildDatenmenge.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CadData* CreateTeilbildDatenmenge(ArrayData* p0, int p1, int p2, PlanBasisElement_Ladetyp_t p3, sbyte* p4, double p5, int p6, int* p7);

   /// <summary>
   /// ThisCall getters and a setter on ArrayData: GetArrayValue1 and GetArrayValue2 read doubles,
   /// SetArrayValue writes one, and GetArrayState returns an int.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double GetArrayValue1(ArrayData* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double GetArrayValue2(ArrayData* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int SetArrayValue(ArrayData* p0, double p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetArrayState(ArrayData* p0);

   /// <summary>
   /// Takes a narrow file name; getIVK3ForFilename takes the same kind of name but returns its int
   /// through the p1 pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ALL_NDW_Get_ivk3(sbyte* p0);

   /// <summary>
   /// p1 is an int* out slot, so pass the address of a local int. getFilenameForIVK3 goes the other
   /// way, from an int to a name buffer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int getIVK3ForFilename(sbyte* p0, int* p1);

   /// <summary>
   /// Takes the settings object built by ConstructServiceSettings, plus mn and std.mo pointers; mn
   /// comes from ConstructPathValue.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void LoadServiceSettings(XML_SERVER.CXMLServiceSettings* p0, mn* p1, std.mo* p2);

   /// <summary>
   /// Releases what NDW_FileOpenDialog put into an EFS_ergebnis; the struct itself stays the
   /// caller's storage.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void free_EFS_ergebnis_t(EFS_ergebnis* p0);

   /// <summary>
   /// Builds the mk block that ConstructConfigurationSetting takes in p2, so it has to run before
   /// that constructor.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern mk* ConstructOptionsBlock(mk* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int lmmoco(int* p0);

   /// <summary>
   /// ThisCall on an attribute collection: AddInternalAttribute adds, FindInternalAttribute looks
   /// up by narrow name, and RemoveInternalAttribute takes an attribute pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int AddInternalAttribute(NbsInternalAttributes* p0, NbsInternalAttribute* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsInternalAttribute* FindInternalAttribute(NbsInternalAttributes* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int __CxxRegisterExceptionObject(void* p0, void* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText4(std.jy* p0);

   /// <summary>
   /// ThisCall on a CNOI_Object with a CNOI_RuntimeClass from GetRuntimeClass1, GetRuntimeClass2 or
   /// GetNullReferenceRuntimeClass; the one-byte result comes from MarshalAs U1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool IsKindOf(CNOI_Object* p0, CNOI_RuntimeClass* p1);

   /// <summary>
   /// Returns a narrow C string read from the NbsAttribute; copy it before the attribute changes.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetAttributeValue(NbsAttribute* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* lfinigC(int p0);

   /// <summary>
   /// Two ThisCall operations on CNOI_BaseRefCount, DecrementRefCount and ReleaseHandle; both take
   /// only the object.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DecrementRefCount(CNOI_BaseRefCount* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void ReleaseHandle(CNOI_BaseRefCount* p0);

   /// <summary>
   /// Under the Win32 contract the module unloads only when its load count reaches zero; the int
   /// result is nonzero on success.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int FreeLibrary(HINSTANCE__* p0);

   /// <summary>
   /// Second runtime-class getter; its result also fits IsKindOf's p1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CNOI_RuntimeClass* GetRuntimeClass2();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText5(std.jy* p0);

   /// <summary>
   /// Reads a double from the roof plane; SetRoofPlaneLifting writes one along with a
   /// CNOI_ArchRoofPlane.NOI_LIFTING_FLAG.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double GetRoofPlaneLifting(CNOI_ArchRoofPlane* p0);

   /// <summary>
   /// The flag enum passes by value, and the double in p2 is the new value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetRoofPlaneLifting(CNOI_ArchRoofPlane* p0, CNOI_ArchRoofPlane.NOI_LIFTING_FLAG p1, double p2);

   /// <summary>
   /// Returns untyped memory of the requested size; FreeObject takes this kind of pointer back.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* AllocateObject(uint p0);

   /// <summary>
   /// Two overloads differ only in the value type: a narrow string in p2 or an int in p2. Both need
   /// p1 as a narrow name, and DestructInternalAttribute ends either.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsInternalAttribute* ConstructInternalAttribute(NbsInternalAttribute* p0, sbyte* p1, sbyte* p2);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsInternalAttribute* ConstructInternalAttribute(NbsInternalAttribute* p0, sbyte* p1, int p2);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructInternalAttribute(NbsInternalAttribute* p0);

   /// <summary>
   /// Returns an int* into native data, so writes through it change native state directly.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int* GetArrayIdAdresse(CadData* p0);

   /// <summary>
   /// Returns the top-level NbsNodes of a building structure; FindStructureNode searches it by
   /// narrow name.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsNodes* GetStructureNodes(NbsBuildingStructure* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsNode* FindStructureNode(NbsBuildingStructure* p0, sbyte* p1);

   /// <summary>
   /// CNOI_AppException has paired accessors for message, source and inner exception: the overload
   /// with a second argument sets the value, and the one-argument overload returns it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void AppExceptionMessage(CNOI_AppException* p0, std.jy* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* AppExceptionMessage(CNOI_AppException* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void AppExceptionSource(CNOI_AppException* p0, std.jy* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* AppExceptionSource(CNOI_AppException* p0);

   /// <summary>
   /// Setter for the inner exception; p1 is another CNOI_AppException pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void AppExceptionInner(CNOI_AppException* p0, CNOI_AppException* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CNOI_AppException* AppExceptionInner(CNOI_AppException* p0);

   /// <summary>
   /// ThisCall on storage for a CNOI_AppException; DestructAppException is the counterpart, and
   /// FormatAppException writes into a std.jy that the caller supplies.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CNOI_AppException* ConstructAppException(CNOI_AppException* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* FormatAppException(CNOI_AppException* p0, std.jy* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructAppException(CNOI_AppException* p0);

   /// <summary>
   /// Goes from a CadData to its ArrayData pointer, the reverse of CreateCadDataAusArrayData.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern ArrayData* getCadData_ArrayData(CadData* p0);

   /// <summary>
   /// Three std.exception constructors: copy from another std.exception, from a sbyte** that points
   /// at a narrow-string pointer, and default. DestructStdException ends each one.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.exception* ConstructStdException(std.exception* p0, std.exception* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.exception* ConstructStdException(std.exception* p0, sbyte** p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.exception* ConstructStdException(std.exception* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructStdException(std.exception* p0);

   /// <summary>
   /// Returns a narrow pointer to the exception's text.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetStdExceptionWhat(std.exception* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText6(std.jy* p0);

   /// <summary>
   /// Returns a new CadData* with no arguments; CopyCadData takes two CadData pointers in declared
   /// order.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CadData* CreateCadData();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int CopyCadData(CadData* p0, CadData* p1);

   /// <summary>
   /// Takes int*, double*, int, double* and int in that order; the pointers have to reference
   /// memory that stays fixed for the call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int getMakroRinfo(int* p0, double* p1, int p2, double* p3, int p4);

   /// <summary>
   /// Writes out a CXML_ConfigurationSetting with a std.mo; the setting must be built with
   /// ConstructConfigurationSetting first.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void WriteConfigurationSetting(XML_WRITER.CXML_ConfigurationSetting* p0, std.mo* p1);

   /// <summary>
   /// Three doubles are passed by value into the offset-values object at p0; DestructOffsetValues
   /// is the counterpart.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern XML_WRITER.CXML_OffsetValues* ConstructOffsetValues(XML_WRITER.CXML_OffsetValues* p0, double p1, double p2, double p3);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructOffsetValues(XML_WRITER.CXML_OffsetValues* p0);

   /// <summary>
   /// Its arguments depend on earlier constructions: the mk block from ConstructOptionsBlock, the
   /// offsets from ConstructOffsetValues, and the section setting from ConstructSectionSetting. All
   /// of these need to exist before this call, along with two std.jy strings.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern XML_WRITER.CXML_ConfigurationSetting* ConstructConfigurationSetting(XML_WRITER.CXML_ConfigurationSetting* p0, std.jy* p1, mk* p2, XML_WRITER.CXML_OffsetValues* p3, XML_WRITER.CXML_SectionToBeUsedSetting* p4, std.jy* p5);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructConfigurationSetting(XML_WRITER.CXML_ConfigurationSetting* p0);

   /// <summary>
   /// Six flags, each sent as a single byte because of MarshalAs U1; their order follows the
   /// parameter list.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern XML_WRITER.CXML_SectionToBeUsedSetting* ConstructSectionSetting(XML_WRITER.CXML_SectionToBeUsedSetting* p0, [MarshalAs(UnmanagedType.U1)] bool p1, [MarshalAs(UnmanagedType.U1)] bool p2, [MarshalAs(UnmanagedType.U1)] bool p3, [MarshalAs(UnmanagedType.U1)] bool p4, [MarshalAs(UnmanagedType.U1)] bool p5, [MarshalAs(UnmanagedType.U1)] bool p6);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructSectionSetting(XML_WRITER.CXML_SectionToBeUsedSetting* p0);

   /// <summary>
   /// Under the standard CRT contract overlapping ranges are allowed, and p3 must not exceed p1, or
   /// the call fails instead of copying.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int memmove_s(void* p0, uint p1, void* p2, uint p3);

   /// <summary>
   /// Takes and returns a narrow C string pointer; lfslash_cut has the same shape.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* lfslash_cat(sbyte* p0);

   /// <summary>
   /// Load side of ALL_NDW_Unload, taking an ArrayData, an untyped pointer and a narrow string.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ALL_NDW_Load(ArrayData* p0, void* p1, sbyte* p2);

   /// <summary>
   /// Two AssignString overloads replace the content of an already constructed PointerSlot, one
   /// from a narrow C string and one from another PointerSlot.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* AssignString(PointerSlot* p0, sbyte* p1);

   /// <summary>
   /// Native code in this module. It takes the exception and a uint, and returns the pointer
   /// unchanged because of PreserveSig.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* DeleteNullReferenceException(CNOI_NullReferenceException* p0, uint p1);

   /// <summary>
   /// Cdecl construction of an rb value from a uint*; SetCommonStyleValue takes an rb pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern rb* ConstructStyleValue(rb* p0, uint* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText7(std.jy* p0);

   /// <summary>
   /// The _GUID passes by value. The object then takes ids through AddLevelModelId or
   /// SetLevelModelId, goes to SetLevelModelUpdateIds, and ends with DestructLevelModelIds.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CBimLevelModelIds* ConstructLevelModelIds(CBimLevelModelIds* p0, _GUID p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructLevelModelIds(CBimLevelModelIds* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void AddLevelModelId(CBimLevelModelIds* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetLevelModelId(CBimLevelModelIds* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int efmanf_2(ArrayData* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText8(std.jy* p0);

   /// <summary>
   /// ThisCall on a CNOI_FreeAttribute, returning an int type code as the native side gives it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetFreeAttributeType(CNOI_FreeAttribute* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText9(std.jy* p0);

   /// <summary>
   /// Cdecl construction of an AttributeSetPointer in p0.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern AttributeSetPointer* ConstructAttributeSetPointer(AttributeSetPointer* p0);

   /// <summary>
   /// Reads the free attributes into a std.rc the caller supplies. SetFreeAttributes writes one
   /// back, and ClearFreeAttributeSet empties the set.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.rc* GetFreeAttributes(CNOI_FreeAttributeSet* p0, std.rc* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetFreeAttributes(CNOI_FreeAttributeSet* p0, std.rc* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void ClearFreeAttributeSet(CNOI_FreeAttributeSet* p0);

   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void _com_issue_error(int p0);

   /// <summary>
   /// Takes an ArrayData and returns an int.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int getArrayDataCurrentTeilbildZuord(ArrayData* p0);

   /// <summary>
   /// Takes no arguments, so whatever it releases lives on the native side; it is paired by name
   /// with LockArray.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void UnlockArray();

   /// <summary>
   /// Update sequence: ConstructLevelModelUpdate, SetLevelModelUpdateIds with a built
   /// CBimLevelModelIds, ExecuteLevelModelUpdate with an int, then DestructLevelModelUpdate.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CBimLevelModelUpdate* ConstructLevelModelUpdate(CBimLevelModelUpdate* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructLevelModelUpdate(CBimLevelModelUpdate* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetLevelModelUpdateIds(CBimLevelModelUpdate* p0, CBimLevelModelIds* p1);

   /// <summary>
   /// Runs the update in p0 with the int in p1, which passes through unchanged; the int result is
   /// returned as is.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ExecuteLevelModelUpdate(CBimLevelModelUpdate* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DeleteException(CException* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText10(std.jy* p0);

   /// <summary>
   /// Reads style attributes into a std.rd the caller supplies; SetStyleAttributes writes one back.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.rd* GetStyleAttributes(CNOI_FreeAttributesStyle* p0, std.rd* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetStyleAttributes(CNOI_FreeAttributesStyle* p0, std.rd* p1);

   /// <summary>
   /// Under the OLE contract this sets the VARIANT to empty without freeing anything, so it goes
   /// before VariantCopy on fresh storage.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void VariantInit(tagVARIANT* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText11(std.jy* p0);

   /// <summary>
   /// p1 receives the object's id, so it should point at a CNOI_UUID built by ConstructUuid.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void GetObjectUuid(CNOI_DBObject* p0, CNOI_UUID* p1);

   /// <summary>
   /// Writes the attribute set into the qz storage in p1 and returns a qz pointer; qz is used as it
   /// stands.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern qz* GetObjectAttributeSet(CNOI_DBObject* p0, qz* p1);

   /// <summary>
   /// Same shape as GetObjectAttributeSet, for the ra style value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern ra* GetObjectStyle(CNOI_DBObject* p0, ra* p1);

   /// <summary>
   /// Returns the process heap handle that HeapFree takes in p0.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* GetProcessHeap();

   /// <summary>
   /// No-argument counterpart of UnlockArray.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void LockArray();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CNOI_UUID* ConstructUuid(CNOI_UUID* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructUuid(CNOI_UUID* p0);

   /// <summary>
   /// Under the Win32 contract p2 must come from the heap in p0, p1 holds flags, and the int result
   /// is nonzero on success.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int HeapFree(void* p0, uint p1, void* p2);

   /// <summary>
   /// Under the Win32 contract the result is the value after the increment: a target of 5 becomes
   /// 6, and 6 is returned. p0 must not move during the call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int InterlockedIncrement(int* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern int iastwg_C_(int p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText12(std.jy* p0);

   /// <summary>
   /// ThisCall on a CNOI_CommonStyle, taking an rb built by ConstructStyleValue.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetCommonStyleValue(CNOI_CommonStyle* p0, rb* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern void iastwp_C_(int p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern std.jy* GetText13(std.jy* p0);

   /// <summary>
   /// Cdecl construction of an ri in p0 from an int*, a byte* and a uint*; all three have to point
   /// at memory that stays fixed during the call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern ri* ConstructByteVector(ri* p0, int* p1, byte* p2, uint* p3);

   /// <summary>
   /// ThisCall on a byte-vector attribute, taking a std.rh pointer as the new value.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetByteVecAttributeValue(CNOI_FreeByteVecAttribute* p0, std.rh* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void efmend_2(ArrayData* p0);

   /// <summary>
   /// Writes a name for the int in p1 into the narrow buffer p1 points at; no size is passed.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int getFilenameForIVK3(int p0, sbyte* p1);

   /// <summary>
   /// No-argument Cdecl getter returning a double.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern double GetAktuelleLaengeneinheit();

   /// <summary>
   /// Turns a double into text inside the PointerSlot p0 points at, which has to be constructed
   /// first. GetEditValueFromString goes the other way.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* GetStringFromEditValue(PointerSlot* p0, double p1, [MarshalAs(UnmanagedType.U1)] bool p2);

   /// <summary>
   /// Parses the narrow text in p0 into the double p1 points at; the one-byte result from MarshalAs
   /// U1 says whether that worked.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool GetEditValueFromString(sbyte* p0, double* p1, [MarshalAs(UnmanagedType.U1)] bool p2);

   /// <summary>
   /// Fills the constructed PointerSlot in p0 from the uint in p1; GetAllplotText has the same
   /// signature.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void GetAllplotTextSingleLine(PointerSlot* p0, uint p1);

   /// <summary>
   /// Native code in this module, taking the leaf and a uint; DeleteSectionLeaf has the same shape
   /// for section leaves.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* DeleteViewLeaf(NsuViewLeaf* p0, uint p1);

   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* DeleteSectionLeaf(NsuSectionLeaf* p0, uint p1);

   /// <summary>
   /// ThisCall on a constructed PointerSlot, adding the narrow text in p1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* AppendString(PointerSlot* p0, sbyte* p1);

   /// <summary>
   /// Two overloads build an NbsListOfFiles, from an NsuSummary or from an NbsBuildingStructure;
   /// DestructListOfFiles ends either.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsListOfFiles* ConstructListOfFiles(NbsListOfFiles* p0, NsuSummary* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsListOfFiles* ConstructListOfFiles(NbsListOfFiles* p0, NbsBuildingStructure* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructListOfFiles(NbsListOfFiles* p0);

   /// <summary>
   /// Count of entries in the list; ContainsFile tests one int file id.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetListOfFilesCount(NbsListOfFiles* p0);

   /// <summary>
   /// Files are referred to by int here; the result crosses as one byte because of MarshalAs U1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool ContainsFile(NbsListOfFiles* p0, int p1);

   /// <summary>
   /// ThisCall getters on NsuElement for name, description and type; SetElementName writes the name
   /// from a narrow string.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetElementName(NsuElement* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void SetElementName(NsuElement* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetElementDescription(NsuElement* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetElementType(NsuElement* p0);

   /// <summary>
   /// ThisCall reads on NbsNode: its narrow name and its NbsFiles collection.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* GetNodeName(NbsNode* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsFiles* GetNodeFiles(NbsNode* p0);

   /// <summary>
   /// Looks up the int in p1 on the node and writes an int through p2, which must be the address of
   /// a local. The one-byte result comes from MarshalAs U1.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool FindNodeFile(NbsNode* p0, int p1, int* p2);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void GetAllplotText(PointerSlot* p0, uint p1);

   /// <summary>
   /// Returns the int file id at index p1; the index passes through with no managed range check.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetFileAt(NbsFiles* p0, int p1);

   /// <summary>
   /// ThisCall construction of a section node named by the narrow string in p1. DestructSectionNode
   /// ends it, and GetSectionNodeSections returns its sections.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuSectionNode* ConstructSectionNode(NsuSectionNode* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructSectionNode(NsuSectionNode* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuSections* GetSectionNodeSections(NsuSectionNode* p0);

   /// <summary>
   /// Removes the node in p1 from the list in p0; the int result passes through.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int RemoveNode(NbsNodes* p0, NbsNode* p1);

   /// <summary>
   /// Construct, destruct and file access for view leaves, each taking the leaf as its ThisCall
   /// receiver.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuViewLeaf* ConstructViewLeaf(NsuViewLeaf* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructViewLeaf(NsuViewLeaf* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsFiles* GetViewLeafFiles(NsuViewLeaf* p0);

   /// <summary>
   /// Same trio for section leaves.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuSectionLeaf* ConstructSectionLeaf(NsuSectionLeaf* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructSectionLeaf(NsuSectionLeaf* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsFiles* GetSectionLeafFiles(NsuSectionLeaf* p0);

   /// <summary>
   /// Returns the help object that both ShowHelp overloads take as their receiver.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CElsatraHelp* GetHelp();

   /// <summary>
   /// Overload with an int and a narrow string; the other ShowHelp overload takes only the
   /// receiver.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void ShowHelp(CElsatraHelp* p0, int p1, sbyte* p2);

   /// <summary>
   /// NsuViews list: GetViewCount, AddView, GetViewAt by int index and RemoveView.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetViewCount(NsuViews* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int AddView(NsuViews* p0, NsuViewElement* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuViewElement* GetViewAt(NsuViews* p0, int p1);

   /// <summary>
   /// NsuSummary lifecycle: ConstructSummary, then LoadSummary from a narrow path, and later
   /// ValidateSummary, SaveSummary or ClearSummary. DestroySummary comes last, and GetSummaryViews
   /// and GetSummarySections reach the contents.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuSummary* ConstructSummary(NsuSummary* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestroySummary(NsuSummary* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuViews* GetSummaryViews(NsuSummary* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuSections* GetSummarySections(NsuSummary* p0);

   /// <summary>
   /// Takes a narrow path in p1; the int result passes through as the native code returns it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int LoadSummary(NsuSummary* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int SaveSummary(NsuSummary* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ValidateSummary(NsuSummary* p0);

   /// <summary>
   /// Takes an attribute pointer, such as one from FindInternalAttribute, to remove from the
   /// collection.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int RemoveInternalAttribute(NbsInternalAttributes* p0, NbsInternalAttribute* p1);

   /// <summary>
   /// First of four node constructors, for construction, site, storey and building nodes; each
   /// takes storage and a narrow name.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsConstruction* ConstructConstructionNode(NbsConstruction* p0, sbyte* p1);

   /// <summary>
   /// Under the C++ runtime contract a failed pointer cast returns null, so the result needs a null
   /// check before use.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* __RTDynamicCast(void* p0, int p1, void* p2, void* p3, int p4);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsSite* ConstructSiteNode(NbsSite* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsStorey* ConstructStoreyNode(NbsStorey* p0, sbyte* p1);

   /// <summary>
   /// NsuSections list: GetSectionCount, AddSection, GetSectionAt by int index and RemoveSection.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetSectionCount(NsuSections* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int AddSection(NsuSections* p0, NsuSectionElement* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuSectionElement* GetSectionAt(NsuSections* p0, int p1);

   /// <summary>
   /// NbsBuildingStructure lifecycle: construct, then load from a narrow path, save or clear, and
   /// destroy with DestroyBuildingStructure on the same pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsBuildingStructure* ConstructBuildingStructure(NbsBuildingStructure* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestroyBuildingStructure(NbsBuildingStructure* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int LoadBuildingStructure(NbsBuildingStructure* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int SaveBuildingStructure(NbsBuildingStructure* p0);

   /// <summary>
   /// Count of files in the structure; ContainsStructureFile tests one int id and returns a single
   /// byte.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int GetStructureFileCount(NbsBuildingStructure* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool ContainsStructureFile(NbsBuildingStructure* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NbsBuilding* ConstructBuildingNode(NbsBuilding* p0, sbyte* p1);

   /// <summary>
   /// View node construct, destruct and views access; DeleteViewNode is the module-internal delete
   /// with a uint argument.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuViewNode* ConstructViewNode(NsuViewNode* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructViewNode(NsuViewNode* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern NsuViews* GetViewNodeViews(NsuViewNode* p0);

   /// <summary>
   /// Native code in this module. It takes two PointerSlot pointers, a window, a one-byte bool and
   /// an int, and returns an int unchanged.
   /// </summary>
   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ShowSelectionDialog(PointerSlot* p0, WindowHandle* p1, [MarshalAs(UnmanagedType.U1)] bool p2, PointerSlot* p3, int p4);

   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* DeleteViewNode(NsuViewNode* p0, uint p1);

   [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void* DeleteSectionNode(NsuSectionNode* p0, uint p1);

   /// <summary>
   /// Tests an ATL.cr object; MarshalAs U1 makes the result a single byte.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   [return: MarshalAs(UnmanagedType.U1)]
   public unsafe static extern bool IsStringEmpty(ATL.cr* p0);

   /// <summary>
   /// Third ConstructString overload, copying from the constructed PointerSlot in p1 into the
   /// storage at p0.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* ConstructString(PointerSlot* p0, PointerSlot* p1);

   /// <summary>
   /// AssignString overload that copies from another constructed PointerSlot.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* AssignString(PointerSlot* p0, PointerSlot* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int lfinipC(int p0, sbyte* p1);

   /// <summary>
   /// Turns a WindowHandle into a CWnd*, the receiver EnableWindow needs.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CWnd* WindowFromHandle(WindowHandle* p0);

   /// <summary>
   /// p1 is an int flag in Win32 BOOL style, where nonzero enables.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int EnableWindow(CWnd* p0, int p1);

   /// <summary>
   /// ThisCall on the bitmap container; the HICON__* it returns goes to DestroyIcon when no longer
   /// needed.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern HICON__* LoadIcon(NA_BitmapContainer* p0, uint p1, NA_BitmapSize p2, int p3);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ldirmkc(sbyte* p0);

   /// <summary>
   /// Under the Win32 contract the result is the window that was active before, or null.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern WindowHandle* SetActiveWindow(WindowHandle* p0);

   /// <summary>
   /// Registry-style access group: put and get a number, put and get binary data, and create a key,
   /// each keyed by an int and a narrow name.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ElsatraRegPutNumber(int p0, sbyte* p1, int p2);

   /// <summary>
   /// p2 is an int* out slot that receives the stored number.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ElsatraRegGetNumber(int p0, sbyte* p1, int* p2);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ElsatraRegPutBinary(int p0, sbyte* p1, int p2, sbyte* p3);

   /// <summary>
   /// p2 is an int* and p3 a narrow buffer; both must stay fixed during the call.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ElsatraRegGetBinary(int p0, sbyte* p1, int* p2, sbyte* p3);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ebenenOptionsDialog(ArrayData* p0, int* p1);

   /// <summary>
   /// Returns the WindowHandle* that the dialogs and message boxes here take as their owner.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern WindowHandle* WIN_get_WindowsHandle();

   /// <summary>
   /// No-argument getter returning a double; GetTolco has the same shape.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern double GetTokuco();

   /// <summary>
   /// Two ints, two narrow buffers and an int* out slot, in declared order.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ll_get_text_multiline(int p0, int p1, sbyte* p2, sbyte* p3, int* p4);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void ShowHelp(CElsatraHelp* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int RemoveView(NsuViews* p0, NsuViewElement* p1);

   /// <summary>
   /// ThisCall on a summary, returning an int.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ClearSummary(NsuSummary* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern int ldirexC(int p0, int p1);

   /// <summary>
   /// CStringList lifecycle: ConstructStringList with an int, AddStringListTail from a PointerSlot
   /// or a narrow string, and DestructStringList.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CStringList* ConstructStringList(CStringList* p0, int p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern __POSITION* AddStringListTail(CStringList* p0, PointerSlot* p1);

   /// <summary>
   /// Narrow-string overload of AddStringListTail; the __POSITION* result marks the entry just
   /// added.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern __POSITION* AddStringListTail(CStringList* p0, sbyte* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern void DestructStringList(CStringList* p0);

   /// <summary>
   /// Creates a key named by a narrow string under the int selector in p0.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ElsatraRegCreateKey(int p0, sbyte* p1);

   /// <summary>
   /// Returns a narrow string pointer; NSYST_GetResInternalName has the same shape.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* NSYST_GetResPrgName();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int RemoveSection(NsuSections* p0, NsuSectionElement* p1);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.StdCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int DestroyIcon(HICON__* p0);

   /// <summary>
   /// Writes into the constructed PointerSlot in p0 using the two string lists in p1 and p2.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* JoinStringLists(PointerSlot* p0, CStringList* p1, CStringList* p2);

   /// <summary>
   /// Pointer parameters are not marshalled: p6 points at a one-byte managed bool and p5 at a
   /// WindowHandle* slot, so both must be addresses of locals or other storage that stays fixed.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern PointerSlot* ShowMessageDialog(PointerSlot* p0, PointerSlot* p1, int p2, PointerSlot* p3, PointerSlot* p4, WindowHandle** p5, bool* p6);

   /// <summary>
   /// Empties a building structure while keeping the object itself; DestroyBuildingStructure is
   /// still needed at the end.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int ClearBuildingStructure(NbsBuildingStructure* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* lfslash_cut(sbyte* p0);

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern sbyte* NSYST_GetResInternalName();

   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern double GetTolco();

   /// <summary>
   /// Returns a raw double* into the ArrayData; writes through it change native values directly.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern double* GetArrayValues(ArrayData* p0);

   /// <summary>
   /// Counterpart of CreateTeilbildDatenmenge, with an extra double* that must point at a valid
   /// double.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int DestroyTeilbildDatenmenge(CadData* p0, double* p1);

   /// <summary>
   /// Turns a double into an int; the result is passed back as the native code computes it.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public static extern int real2int(double p0);

   /// <summary>
   /// ThisCall on the container, writing into the CSize that p1 points at and returning a CSize
   /// pointer.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern CSize* GetBitmapSize(NA_BitmapContainer* p0, CSize* p1, uint p2, NA_BitmapSize p3);

   /// <summary>
   /// Compares two _GUID values through pointers; both must point at readable 16-byte GUID storage.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int EqualUuid(_GUID* p0, _GUID* p1);

   /// <summary>
   /// Like MessageBoxA with one more uint argument; the int result passes through unchanged.
   /// </summary>
   [DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
   public unsafe static extern int XMessageBox(WindowHandle* p0, sbyte* p1, sbyte* p2, uint p3, uint p4);
}
