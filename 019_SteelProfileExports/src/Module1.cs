/*
 * Supports a module that mixes managed and native code, in four parts: startup and unload
 * bookkeeping, native imports, ATL/MFC-style helpers, and dialog entry points. LoadModule stores a
 * stage message in a GCHandle kept in the LanguageSupport block, increments js, and runs
 * _Initialize. Any failure goes through CleanupOnFailure and ReportLoadFailure with the last stage
 * message. Each dialog entry point copies the GUI parameter into native memory, puts its inputs in
 * static fields of SteelProfile_Work, starts a worker thread and blocks on an AutoResetEvent
 * before returning m_ReturnValue. Most helpers read raw native structures through 32-bit int casts
 * at fixed offsets, so they assume 4-byte pointers throughout.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;
using Dormebex.Interfaces;

internal partial class Module1
{
    /// <summary>
    /// OnDomainUnload sets this to 1 with Interlocked.Exchange, so its exit path runs at most once
    /// until ResetExitCallbackStarted puts it back to 0. FixedAddressValueType keeps the static at
    /// one address, so native code can hold a pointer to it.
    /// </summary>
    [FixedAddressValueType]
    internal static int exitCallbackStarted;

    /// <summary>
    /// ResetInitProgressA sets this to its default; no other method here reads or writes it.
    /// </summary>
    [FixedAddressValueType]
    internal static b.Progress.State initProgressA;

    /// <summary>
    /// ResetInitFlag clears this; no other method here reads it.
    /// </summary>
    [FixedAddressValueType]
    internal static bool initFlag;

    /// <summary>
    /// ResetInitProgressB returns this to its default value.
    /// </summary>
    [FixedAddressValueType]
    internal static b.Progress.State initProgressB;

    /// <summary>
    /// OnDomainUnload checks this first; while it is 0, the unload handler returns without running
    /// any exit callback.
    /// </summary>
    [FixedAddressValueType]
    internal static int unloadHandlerRegistered;

    /// <summary>
    /// ResetInitProgressC returns this to its default value.
    /// </summary>
    [FixedAddressValueType]
    internal static b.Progress.State initProgressC;

    /// <summary>
    /// ResetInitProgressD returns this to its default value.
    /// </summary>
    [FixedAddressValueType]
    internal static b.Progress.State initProgressD;

    /// <summary>
    /// Capacity of the per-domain exit table in entries. _initatexit_app_domain sets it to 32,
    /// which matches a 128-byte block of 4-byte function pointers.
    /// </summary>
    [FixedAddressValueType]
    internal static uint __exit_list_size_app_domain;

    /// <summary>
    /// Has the type that InitializeHandleSlot and GetHandleValue work on: the first 4 bytes hold a
    /// GCHandle value, and 0 means empty.
    /// </summary>
    [FixedAddressValueType]
    internal static b.i moduleHandleSlot;

    /// <summary>
    /// Start of the per-domain exit table, stored as returned by _encode_pointer; it must go
    /// through _decode_pointer before it is used as an address.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitbegin_app_domain;

    /// <summary>
    /// Encoded end of the used part of the exit table; _initatexit_app_domain sets it equal to the
    /// start, so the table begins empty.
    /// </summary>
    [FixedAddressValueType]
    internal static unsafe delegate*<void>* __onexitend_app_domain;

    /// <summary>
    /// MethodImplOptions.Unmanaged with no DllImport means the body is native code in this image
    /// rather than an export bound by name.
    /// </summary>
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* _getFiberPtrId();

    /// <summary>
    /// Every DllImport below sets SetLastError = true, so the runtime saves the thread's Win32
    /// error after each call for Marshal.GetLastWin32Error. ThisCall imports take the native object
    /// pointer as their first argument.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void _amsg_exit(int p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void __security_init_cookie();

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "Sleep", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void Sleep(uint p0);

    /// <summary>
    /// LoadModule passes the stage message read back through GetHandleMessage plus the caught
    /// exception. The exception is null when the thrown object was not an Exception.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void ReportLoadFailure(string p0, Exception p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void ReportLoadFailure(string p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void RaiseModuleError();

    /// <summary>
    /// CleanupOnFailure calls this when cleanup itself throws. The first argument is the original
    /// load exception and the second is the cleanup exception, or null for a non-Exception throw.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void ReportNestedLoadFailure(Exception p0, Exception p1);

    /// <summary>
    /// RegisterUnloadEvents passes OnDomainUnload here, wrapped in an EventHandler.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void RegisterUnloadHandler(EventHandler p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void _cexit();

    /// <summary>
    /// _encode_pointer and _decode_pointer are used as a pair. _initatexit_m and
    /// _initatexit_app_domain store only encoded table pointers.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_encode_pointer", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* _encode_pointer(void* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_decode_pointer", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* _decode_pointer(void* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_encoded_null", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* _encoded_null();

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int __FrameUnwindFilter(_EXCEPTION_POINTERS* p0);

    /// <summary>
    /// ThisCall constructor that builds the object in place at p0. CopyArchive passes an address 20
    /// bytes into the destination CArchive.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe ATL.ay* ConstructArchiveMember(ATL.ay* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void DestroyArchiveMember(ATL.ay* p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "AfxThrowInvalidArgException", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void AfxThrowInvalidArgException();

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "GetVersion", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern uint GetVersion();

    /// <summary>
    /// Returns a CRT error code rather than throwing. CopyWideString turns that code into MFC
    /// exceptions.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int wcscpy_s(char* p0, uint p1, char* p2);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "CompareStringA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int CompareStringA(uint p0, uint p1, sbyte* p2, int p3, sbyte* p4, int p5);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "lstrcmpiW", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int lstrcmpiW(char* p0, char* p1);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "SysStringByteLen", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint SysStringByteLen(char* p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "AfxThrowOleException", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void AfxThrowOleException(int p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "CharUpperA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* CharUpperA(sbyte* p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "lstrcmpiA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int lstrcmpiA(sbyte* p0, sbyte* p1);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "GetLastError", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern uint GetLastError();

    /// <summary>
    /// Works on a 32-bit target. InterlockedExchangePointer and SelectPlatformThunk pass pointer
    /// slots through it, which swaps the whole pointer only when pointers are 4 bytes.
    /// </summary>
    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "InterlockedExchange", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int InterlockedExchange(int* p0, int p1);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "CharLowerW", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe char* CharLowerW(char* p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "GetStringTypeExA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int GetStringTypeExA(uint p0, uint p1, sbyte* p2, int p3, ushort* p4);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "lstrlenW", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int lstrlenW(char* p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "MultiByteToWideChar", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int MultiByteToWideChar(uint p0, uint p1, sbyte* p2, int p3, char* p4, int p5);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "CompareStringW", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int CompareStringW(uint p0, uint p1, char* p2, int p3, char* p4, int p5);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "GetEnvironmentVariableA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint GetEnvironmentVariableA(sbyte* p0, sbyte* p1, uint p2);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* _recalloc(void* p0, uint p1, uint p2);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "GetStringTypeExW", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int GetStringTypeExW(uint p0, uint p1, char* p2, int p3, ushort* p4);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "CharLowerA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* CharLowerA(sbyte* p0);

    /// <summary>
    /// ConvertToAnsi calls this up to three times: a sized attempt, a size query with a null output
    /// buffer, and a retry.
    /// </summary>
    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "WideCharToMultiByte", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WideCharToMultiByte(uint p0, uint p1, char* p2, int p3, sbyte* p4, int p5, sbyte* p6, int* p7);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "AfxThrowMemoryException", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void AfxThrowMemoryException();

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "CharUpperW", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe char* CharUpperW(char* p0);

    /// <summary>
    /// CopyBstr and GetBstrCopy pass an existing BSTR and its byte length, so the new string has
    /// the same bytes and length, embedded nulls included.
    /// </summary>
    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "SysAllocStringByteLen", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe char* SysAllocStringByteLen(sbyte* p0, uint p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_resetstkoflw", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern int _resetstkoflw();

    /// <summary>
    /// Returns an HRESULT. CopyVariant and AssignVariant treat any negative value as failure and
    /// throw; CopyVariantFrom returns it.
    /// </summary>
    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "VariantCopy", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int VariantCopy(tagVARIANT* p0, tagVARIANT* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "malloc", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* malloc(uint p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "calloc", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* calloc(uint p0, uint p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "free", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void free(void* p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "lstrlenA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int lstrlenA(sbyte* p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "GetEnvironmentVariableW", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint GetEnvironmentVariableW(char* p0, char* p1, uint p2);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int AddressGetInt(NmBtAddress* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe ushort WallLayerGetWord(NmFtWallLayerAttributes* p0);

    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* WallLayerDeletingDestructor(NmFtWallLayerAttributes* p0, uint p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallLayerSerialize(NmFtWallLayerAttributes* p0, NmBtArchive* p1);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe CPlex* PlexCreate(CPlex** p0, uint p1, uint p2);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void PlexFree(CPlex* p0);

    /// <summary>
    /// __InitNemSteelProfileGUI calls this to change the floating-point control word before it
    /// retries creating a font.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_controlfp", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern uint _controlfp(uint p0, uint p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, EntryPoint = "_logb", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void ReleaseNative(void* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallLayerDestroy(NmFtWallLayerAttributes* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmFtWallLayerAttributes* WallLayerCopy(NmFtWallLayerAttributes* p0, NmFtWallLayerAttributes* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmFtWallLayerAttributes* WallLayerConstruct(NmFtWallLayerAttributes* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NemGUIParameter* GuiParameterCopy(NemGUIParameter* p0, NemGUIParameter* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void delete(void* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* @new(uint p0);

    /// <summary>
    /// MessageBox forwards to this ANSI variant unchanged.
    /// </summary>
    [DllImport("USER32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "MessageBoxA", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int MessageBoxA(HWND__* p0, sbyte* p1, sbyte* p2, uint p3);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void __CxxUnregisterExceptionObject(void* p0, int p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern int __CxxQueryExceptionSize();

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int __CxxDetectRethrow(void* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int __CxxRegisterExceptionObject(void* p0, void* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int __CxxExceptionFilter(void* p0, void* p1, int p2, void* p3);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* __RTCastToVoid(void* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallLayerAddOpeningReinf(NmFtWallLayerAttributes* p0, NmFtOpeningReinf* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallLayerClearOpeningReinfs(NmFtWallLayerAttributes* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallLayerFindOpeningReinf(NmFtWallLayerAttributes* p0, NmFtOpeningReinf* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void OpeningReinfDestroy(NmFtOpeningReinf* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmFtOpeningReinf* OpeningReinfConstruct(NmFtOpeningReinf* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallLayerOpeningReinfCount(NmFtWallLayerAttributes* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallReinfPutShape1(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallReinfPutShape2(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallReinfPutShape3(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void WallReinfPutShape4(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetShape1(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetValue1(NmFtWallReinforcement* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetShape2(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetValue2(NmFtWallReinforcement* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetShape3(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetValue3(NmFtWallReinforcement* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetShape4(NmFtWallReinforcement* p0, NmBwBiegeform* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void BiegeformDestroy(NmBwBiegeform* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmBwBiegeform* BiegeformConstruct(NmBwBiegeform* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int WallReinfGetValue4(NmFtWallReinforcement* p0);

    /// <summary>
    /// ConstructAssoc and ConstructPair use this overload to build an empty string at offset 4 of
    /// each map node.
    /// </summary>
    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmBtString* StringConstruct(NmBtString* p0, sbyte* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmBtString* StringAssign(NmBtString* p0, NmBtString* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe sbyte* StringGetBuffer(NmBtString* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void StringDestroy(NmBtString* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmBtString* StringConstruct(NmBtString* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmFtFFBauteilParam* BauteilParamCopy(NmFtFFBauteilParam* p0, NmFtFFBauteilParam* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void BauteilParamDestroy(NmFtFFBauteilParam* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmFtFFBauteilParam* BauteilParamAssign(NmFtFFBauteilParam* p0, NmFtFFBauteilParam* p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe NmGeAngle* AngleConstruct(NmGeAngle* p0, double p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe double AngleGetValue(NmGeAngle* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint* AddressPart1(NmBtAddress* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint* AddressPart2(NmBtAddress* p0);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe uint wcstombs(sbyte* p0, char* p1, uint p2);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* AllocateArray(uint p0);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "AfxTermExtensionModule", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void AfxTermExtensionModule(AFX_EXTENSION_MODULE* p0, int p1);

    [DllImport("SteelProfileExports", CallingConvention = CallingConvention.ThisCall, SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe CDynLinkLibrary* DynLinkLibraryConstruct(CDynLinkLibrary* p0, AFX_EXTENSION_MODULE* p1, int p2);

    [DllImport("KERNEL32.dll", CallingConvention = CallingConvention.StdCall, EntryPoint = "AfxInitExtensionModule", SetLastError = true)]
    [MethodImpl(MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int AfxInitExtensionModule(AFX_EXTENSION_MODULE* p0, HINSTANCE__* p1);

    /// <summary>
    /// uint.MaxValue in __native_dllmain_reason is the "not set" sentinel; any other value means a
    /// DllMain reason has been recorded. The byte cast and the != 0 only turn the test into a bool,
    /// which is marshalled as one byte (U1).
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsDllMainReasonSet()
    {
        return (byte)((uint.MaxValue != __native_dllmain_reason) ? 1u : 0u) != 0;
    }

    /// <summary>
    /// 1 is the process-attach reason of the DllMain protocol.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsProcessAttach()
    {
        return (byte)((1u == __native_dllmain_reason) ? 1u : 0u) != 0;
    }

    /// <summary>
    /// 0 is the process-detach reason of the DllMain protocol.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsProcessDetach()
    {
        return (byte)((0u == __native_dllmain_reason) ? 1u : 0u) != 0;
    }

    /// <summary>
    /// Uses the same uint.MaxValue "not set" sentinel, applied to __native_vcclrit_reason.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsVcclritReasonSet()
    {
        return (byte)((uint.MaxValue != __native_vcclrit_reason) ? 1u : 0u) != 0;
    }

    /// <summary>
    /// True when no DllMain reason is recorded, or when a vcclrit reason is recorded. Otherwise it
    /// is false only while the DllMain reason is process attach (1) or detach (0). Example: reason
    /// 1 with vcclrit unset gives false; reason 2 with vcclrit unset gives true.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool IsManagedCodeAllowed()
    {
        if (uint.MaxValue == __native_dllmain_reason)
        {
            return true;
        }
        if (uint.MaxValue != __native_vcclrit_reason)
        {
            return true;
        }
        return 1u != __native_dllmain_reason && 0u != __native_dllmain_reason;
    }

    /// <summary>
    /// The native cookie is ignored and the result is always 0; the only action is a GC.KeepAlive
    /// on a boxed constant.
    /// </summary>
    internal unsafe static int KeepAliveCallback(void* cookie)
    {
        GC.KeepAlive(int.MaxValue);
        return 0;
    }

    /// <summary>
    /// True if per-process state exists and jp is clear, or if native state exists, jr is clear and
    /// native startup is still _Uninitialized. CleanupDefaultDomain clears jp and jr, so this can
    /// return true again after a cleanup.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool NeedsInitialization()
    {
        return (HasPerProcess() && !jp) || (HasNative() && !jr && __native_startup_state == __enative_startup_state._Uninitialized);
    }

    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool GetStartupFlag()
    {
        return jq;
    }

    /// <summary>
    /// With the flag at 0, OnDomainUnload becomes a no-op until something sets it nonzero again.
    /// </summary>
    internal static void ResetUnloadHandlerRegistered()
    {
        unloadHandlerRegistered = 0;
    }

    /// <summary>
    /// After this reset, the Interlocked.Exchange in OnDomainUnload can succeed once more, letting
    /// a later unload run the exit callbacks.
    /// </summary>
    internal static void ResetExitCallbackStarted()
    {
        exitCallbackStarted = 0;
    }

    internal static void ResetInitFlag()
    {
        initFlag = false;
    }

    internal static void ResetInitProgressC()
    {
        initProgressC = default(b.Progress.State);
    }

    internal static void ResetInitProgressB()
    {
        initProgressB = default(b.Progress.State);
    }

    internal static void ResetInitProgressD()
    {
        initProgressD = default(b.Progress.State);
    }

    internal static void ResetInitProgressA()
    {
        initProgressA = default(b.Progress.State);
    }

    /// <summary>
    /// The stage message is stored before InitializeDefaultAppDomain runs. If that call throws,
    /// GetHandleMessage returns this text and the failure report names this step.
    /// </summary>
    internal unsafe static void InitializeDefaultDomain(b.LanguageSupport* p)
    {
        SetHandleMessage((e*)p, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
        InitializeDefaultAppDomain();
    }

    /// <summary>
    /// Sets its own stage message first for the same reason, then subscribes OnDomainUnload through
    /// the native RegisterUnloadHandler.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static void RegisterUnloadEvents(b.LanguageSupport* p)
    {
        SetHandleMessage((e*)p, "The C++ module failed to load during registration for the unload events.\n");
        RegisterUnloadHandler(new EventHandler(OnDomainUnload));
    }

    /// <summary>
    /// CleanupOnFailure calls the app exit callback through this wrapper.
    /// </summary>
    internal static void InvokeAppExitCallback()
    {
        _app_exit_callback();
    }

    /// <summary>
    /// Runs the exit callback, then clears jp. If ka is set, it also runs _cexit, puts native
    /// startup back to _Uninitialized and clears ka. jr is cleared in every case. The cookie is
    /// unused and the result is always 0.
    /// </summary>
    internal unsafe static int CleanupDefaultDomain(void* cookie)
    {
        _exit_callback();
        jp = false;
        if (ka)
        {
            _cexit();
            __native_startup_state = __enative_startup_state._Uninitialized;
            ka = false;
        }
        jr = false;
        return 0;
    }

    /// <summary>
    /// Exchange returns the old value, so only the first caller to see 0 continues and later unload
    /// events do nothing. That caller decrements js, runs the app exit callback, and does full
    /// cleanup only when the decrement reaches 0. ReliabilityContract and PrePrepareMethod let the
    /// runtime prepare the method ahead of time so it can run inside a constrained region.
    /// </summary>
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [PrePrepareMethod]
    internal static void OnDomainUnload(object source, EventArgs arguments)
    {
        if (unloadHandlerRegistered != 0 && Interlocked.Exchange(ref exitCallbackStarted, 1) == 0)
        {
            // The decremented value is captured before the callback, so the zero test uses the
            // count this thread produced even if other threads change js afterwards.
            int num = Interlocked.Decrement(ref js);
            _app_exit_callback();
            if (num == 0)
            {
                CleanupDefaultDomain();
            }
        }
    }

    /// <summary>
    /// Undoes LoadModule's increment of js after a failed initialization: it decrements, runs the
    /// app exit callback, and does full cleanup if the count reaches 0. Nothing from cleanup is
    /// rethrown; any exception goes to ReportNestedLoadFailure together with the original failure.
    /// </summary>
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [DebuggerStepThrough]
    internal unsafe static void CleanupOnFailure(b.LanguageSupport* p, Exception innerException)
    {
        try
        {
            int num = Interlocked.Decrement(ref js);
            InvokeAppExitCallback();
            if (num == 0)
            {
                CleanupDefaultDomain();
            }
        }
        catch (Exception ex)
        {
            ReportNestedLoadFailure(innerException, ex);
        }
        catch
        {
            ReportNestedLoadFailure(innerException, null);
        }
    }

    /// <summary>
    /// Load sequence: set a generic stage message, increment js, then run _Initialize. The catches
    /// undo the increment only when it happened, and then report the failure with whatever stage
    /// message was set last.
    /// </summary>
    [ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
    [DebuggerStepThrough]
    internal unsafe static void LoadModule(b.LanguageSupport* p)
    {
        bool flag = false;
        // Tells the runtime to prepare the following try's catch and finally code in advance, so
        // that code can run under resource pressure.
        RuntimeHelpers.PrepareConstrainedRegions();
        try
        {
            SetHandleMessage((e*)p, "The C++ module failed to load.\n");
            RuntimeHelpers.PrepareConstrainedRegions();
            // The empty try with the work in finally makes the increment and setting flag run as
            // one step that a thread abort cannot split. flag then tells the catch whether there
            // is an increment to undo.
            try
            {
            }
            finally
            {
                Interlocked.Increment(ref js);
                flag = true;
            }
            // _Initialize may replace the stage message several times, for example via
            // InitializeDefaultDomain and RegisterUnloadEvents, before it fails or completes.
            _Initialize(p);
        }
        catch (Exception ex)
        {
            // If the increment never ran there is nothing to undo, so only the report is made;
            // calling CleanupOnFailure anyway would push js one below its starting value.
            if (flag)
            {
                CleanupOnFailure(p, ex);
            }
            // The handle's message is read only after cleanup, so a stage message set during
            // cleanup would be reported instead of the load-time one.
            ReportLoadFailure(GetHandleMessage((e*)p), ex);
        }
        catch
        {
            if (flag)
            {
                CleanupOnFailure(p, null);
            }
            ReportLoadFailure(GetHandleMessage((e*)p), null);
        }
    }

    /// <summary>
    /// Allocates the GCHandle that the block's first 4 bytes carry. SetHandleMessage and
    /// GetHandleMessage read that handle, so this must run before either; DestroyLanguageSupport
    /// frees it.
    /// </summary>
    internal unsafe static b.LanguageSupport* ConstructLanguageSupport(b.LanguageSupport* p)
    {
        AllocateHandle((e*)p);
        return p;
    }

    internal unsafe static void DestroyLanguageSupport(b.LanguageSupport* p)
    {
        FreeHandle((e*)p);
    }

    /// <summary>
    /// Allocates a normal GCHandle with a null target. ToInt32 writes its value into the first 4
    /// bytes of p, which holds all of the handle only when pointers are 32-bit.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static e* AllocateHandle(e* p)
    {
        IntPtr target = (IntPtr)GCHandle.Alloc(null);
        *(int*)p = target.ToInt32();
        return p;
    }

    /// <summary>
    /// Rebuilds the GCHandle from the stored 32-bit value, frees it and zeroes the slot. After
    /// this, none of the handle helpers may be used on p until AllocateHandle runs again.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static void FreeHandle(e* p)
    {
        IntPtr target = new IntPtr(*(int*)p);
        GCHandle gCHandle = (GCHandle)target;
        gCHandle.Free();
        *(int*)p = 0;
    }

    /// <summary>
    /// Replaces the handle's target. The previous message is no longer reachable through the
    /// handle, and the handle's value in p does not change.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static e* SetHandleMessage(e* p, string value)
    {
        IntPtr target = new IntPtr(*(int*)p);
        GCHandle gCHandle = (GCHandle)target;
        gCHandle.Target = value;
        return p;
    }

    /// <summary>
    /// Returns the handle's current target cast to string. It is null if no message has been set
    /// since AllocateHandle.
    /// </summary>
    internal unsafe static string GetHandleMessage(e* p)
    {
        IntPtr target = new IntPtr(*(int*)p);
        GCHandle gCHandle = (GCHandle)target;
        return (string)gCHandle.Target;
    }

    internal unsafe static void RegisterAppDomainExit()
    {
        _atexit_m_appdomain(&sg);
    }

    /// <summary>
    /// PrepareModule runs only when the module is not ready, and the check is repeated afterwards.
    /// The result therefore tells whether preparation worked rather than assuming it did.
    /// </summary>
    [DebuggerStepThrough]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static bool EnsureModuleReady()
    {
        if (!IsModuleReady())
        {
            PrepareModule();
        }
        return IsModuleReady();
    }

    /// <summary>
    /// When the module is ready, allocates 128 bytes with AllocHGlobal, stores the same encoded
    /// pointer in kh and ki, and sets kg to 32 (128 bytes / 4 per function pointer = 32 slots). It
    /// returns 1 in that case, and 0 otherwise with those fields left unchanged.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static int _initatexit_m()
    {
        int result = 0;
        if (EnsureModuleReady())
        {
            IntPtr intPtr = Marshal.AllocHGlobal(128);
            kh = (delegate*<void>*)_encode_pointer(intPtr.ToPointer());
            ki = kh;
            kg = 32u;
            result = 1;
        }
        return result;
    }

    /// <summary>
    /// Does the same setup as _initatexit_m for the per-domain table fields. It returns 1 even when
    /// the module is not ready, in which case the three fields keep their previous values.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static int _initatexit_app_domain()
    {
        if (EnsureModuleReady())
        {
            System.IntPtr hGlobal = Marshal.AllocHGlobal(128);
            __onexitbegin_app_domain = (delegate*<void>*)_encode_pointer(hGlobal.ToPointer());
            __onexitend_app_domain = __onexitbegin_app_domain;
            __exit_list_size_app_domain = 32u;
        }
        return 1;
    }

    /// <summary>
    /// The slot is zeroed before SetHandleSlot, so that call starts from an empty handle value
    /// instead of whatever bytes were at p.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static void InitializeHandleSlot(b.i* p, object value)
    {
        *(int*)p = 0;
        SetHandleSlot(p, value);
    }

    /// <summary>
    /// Reads the 32-bit value at p. 0 means empty and gives null; any other value is turned back
    /// into a GCHandle and returned boxed as a ValueType.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static ValueType GetHandleValue(b.i* p)
    {
        uint num = (uint)(*(int*)p);
        if (num != 0)
        {
            IntPtr target = new IntPtr(num);
            return (ValueType)GCHandle.FromIntPtr(target);
        }
        return null;
    }

    /// <summary>
    /// Gives the ModuleHandle of the module that declares b.ThisModule; ResolveFunctionPointer
    /// resolves tokens against this module only.
    /// </summary>
    [DebuggerStepThrough]
    internal static ModuleHandle GetThisModuleHandle()
    {
        return typeof(b.ThisModule).Module.ModuleHandle;
    }

    /// <summary>
    /// The function pointer is never called: its numeric value is used as a method metadata token.
    /// The token is resolved in this module, and the method's native entry point comes back as a
    /// new function pointer.
    /// </summary>
    [DebuggerStepThrough]
    internal unsafe static delegate*<void*> ResolveFunctionPointer(delegate*<void*> methodToken)
    {
        ModuleHandle moduleHandle = GetThisModuleHandle();
        RuntimeMethodHandle runtimeMethodHandle = moduleHandle.ResolveMethodHandle((int)(void*)methodToken);
        IntPtr functionPointer = runtimeMethodHandle.GetFunctionPointer();
        return (delegate*<void*>)functionPointer.ToPointer();
    }

    /// <summary>
    /// Maps a CRT error code to MFC exceptions: 0 and 80 return unchanged, 12 goes to
    /// AfxThrowMemoryException, and 22 and 34 go to AfxThrowInvalidArgException. Any other code
    /// also calls AfxThrowInvalidArgException, and if that call returns, the result is 0 rather
    /// than the code.
    /// </summary>
    internal static int AfxCrtErrorCheck(int error)
    {
        switch (error)
        {
        case 0:
        case 80:
            return error;
        case 12:
            AfxThrowMemoryException();
            AfxThrowInvalidArgException();
            return error;
        case 22:
        case 34:
            AfxThrowInvalidArgException();
            return error;
        default:
            AfxThrowInvalidArgException();
            return 0;
        }
    }

    /// <summary>
    /// Multiplies in 64 bits, then adds 2^31 and tests the sum as unsigned; the sum lies in
    /// 0..2^32-1 exactly when the product fits in an int. Example: 65536 * 32768 = 2147483648, plus
    /// 2^31 gives 2^32, which is out of range, so -2147024809 (E_INVALIDARG) is returned and
    /// *piResult is left unchanged. -65536 * 32768 = -2^31 gives a sum of 0, is stored, and returns
    /// 0.
    /// </summary>
    internal unsafe static int TryMultiplyInt(int* piResult, int iLeft, int iRight)
    {
        long num = (long)iLeft * (long)iRight;
        if ((ulong)(num + 2147483648L) <= 4294967295uL)
        {
            *piResult = (int)num;
            return 0;
        }
        return -2147024809;
    }

    /// <summary>
    /// The 64-bit product cannot overflow for any two uints. Example: 65536 * 65536 = 4294967296
    /// &gt; uint.MaxValue, so the invalid-argument code is returned and *piResult is left
    /// unchanged. 65535 * 65537 = 4294967295 fits and is stored.
    /// </summary>
    internal unsafe static int TryMultiplyUInt(uint* piResult, uint iLeft, uint iRight)
    {
        ulong num = (ulong)iLeft * (ulong)iRight;
        if (num > uint.MaxValue)
        {
            return -2147024809;
        }
        *piResult = (uint)num;
        return 0;
    }

    /// <summary>
    /// Returns null on failure, as malloc does, and throws nothing. Callers that need an exception
    /// use AllocateHeapBuffer instead.
    /// </summary>
    internal unsafe static void* AllocateMemory(uint nBytes)
    {
        return malloc(nBytes);
    }

    internal unsafe static void FreeMemory(void* p)
    {
        free(p);
    }

    /// <summary>
    /// Goes through the 32-bit InterlockedExchange and returns the previous pointer, so the whole
    /// swap is atomic only where pointers are 4 bytes.
    /// </summary>
    internal unsafe static void* InterlockedExchangePointer(void** pp, void* pNew)
    {
        return (void*)InterlockedExchange((int*)pp, (int)(void*)pNew);
    }

    /// <summary>
    /// -2147024882 (0x8007000E, out of memory) goes to AfxThrowMemoryException first. Every other
    /// HRESULT goes to AfxThrowOleException with the code unchanged.
    /// </summary>
    internal static void ThrowHResult(int hr)
    {
        if (hr == -2147024882)
        {
            AfxThrowMemoryException();
        }
        AfxThrowOleException(hr);
    }

    /// <summary>
    /// Converts the Win32 error to an HRESULT. Values that are 0 or negative as an int pass through
    /// unchanged; positive values keep their low 16 bits and have 0x80070000 OR'd in. Example:
    /// error 14 becomes 0x8007000E, which ThrowHResult treats as out of memory; error 5 becomes
    /// 0x80070005 and goes to AfxThrowOleException.
    /// </summary>
    internal static void ThrowLastError()
    {
        uint num = GetLastError();
        uint num2 = ((int)num <= 0) ? num : ((num & 0xFFFFu) | 0x80070000u);
        ThrowHResult((int)num2);
    }

    /// <summary>
    /// Applies the same code mapping as AfxCrtErrorCheck to wcscpy_s's result. _S1max is the
    /// capacity of _S1 in characters, terminator included.
    /// </summary>
    internal unsafe static void CopyWideString(char* _S1, uint _S1max, char* _S2)
    {
        switch (wcscpy_s(_S1, _S1max, _S2))
        {
        case 0:
        case 80:
            break;
        case 12:
            AfxThrowMemoryException();
            AfxThrowInvalidArgException();
            break;
        default:
            AfxThrowInvalidArgException();
            break;
        }
    }

    /// <summary>
    /// Copy constructor: the first 4 bytes of each CComBSTR hold the BSTR pointer. A null source
    /// gives a null copy; otherwise a new BSTR with the same byte length and contents is allocated.
    /// The destination is written before the check, so when allocation fails it holds null at the
    /// moment the out-of-memory HRESULT is thrown.
    /// </summary>
    [SpecialName]
    internal unsafe static ATL.CComBSTR* CopyBstr(ATL.CComBSTR* p, ATL.CComBSTR* src)
    {
        uint num = (uint)(*(int*)src);
        char* value = ((num != 0) ? SysAllocStringByteLen((sbyte*)num, SysStringByteLen((char*)num)) : null);
        *(int*)p = (int)(void*)value;
        if (*(int*)src != 0 && value == null)
        {
            ThrowHResult(-2147024882);
        }
        return p;
    }

    /// <summary>
    /// Returns a new BSTR that the caller must free, or null when the wrapped pointer is null.
    /// </summary>
    internal unsafe static char* GetBstrCopy(ATL.CComBSTR* p)
    {
        uint num = (uint)(*(int*)p);
        if (num == 0)
        {
            return null;
        }
        return SysAllocStringByteLen((sbyte*)num, SysStringByteLen((char*)num));
    }

    /// <summary>
    /// Empty here means a null pointer only; a non-null BSTR of length zero counts as not empty.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal unsafe static bool IsBstrEmpty(ATL.CComBSTR* p)
    {
        return *(int*)p == 0;
    }

    /// <summary>
    /// The type field (first 2 bytes) is set to 0, the empty-variant type, before VariantCopy runs,
    /// so the uninitialized destination holds nothing for VariantCopy to clear. On failure, the
    /// destination becomes type 10 (an error variant) with the HRESULT stored at offset 8, and then
    /// the HRESULT is thrown.
    /// </summary>
    [SpecialName]
    internal unsafe static ATL.CComVariant* CopyVariant(ATL.CComVariant* p, ATL.CComVariant* varSrc)
    {
        *(short*)p = 0;
        int num = VariantCopy((tagVARIANT*)p, (tagVARIANT*)varSrc);
        if (num < 0)
        {
            *(short*)p = 10;
            *(int*)((int)p + 8) = num;
            ThrowHResult(num);
        }
        return p;
    }

    /// <summary>
    /// Returns VariantCopy's HRESULT instead of throwing, and leaves the destination as VariantCopy
    /// left it.
    /// </summary>
    internal unsafe static int CopyVariantFrom(ATL.CComVariant* p, tagVARIANT* pSrc)
    {
        return VariantCopy((tagVARIANT*)p, pSrc);
    }

    /// <summary>
    /// Unlike CopyVariant, the destination's current type is not reset first, so VariantCopy clears
    /// the existing contents before copying. On failure, the destination is turned into an error
    /// variant and the HRESULT is thrown.
    /// </summary>
    internal unsafe static void AssignVariant(ATL.CComVariant* p, tagVARIANT* pSrc)
    {
        int num = VariantCopy((tagVARIANT*)p, pSrc);
        if (num < 0)
        {
            *(short*)p = 10;
            *(int*)((int)p + 8) = num;
            ThrowHResult(num);
        }
    }

    /// <summary>
    /// Bit 0 of ln guards a one-time GetVersion probe, and its result is cached in kx. If the probe
    /// throws, the finally clears bit 0 so the next call probes again. The chosen function pointer
    /// is then written atomically into *ppThunk on every call.
    /// </summary>
    internal unsafe static void SelectPlatformThunk(void** ppThunk, void* pfnWin9x, void* pfnNT)
    {
        if ((ln & 1) == 0)
        {
            ln |= 1;
            bool flag = false;
            try
            {
                // >> 31 isolates the top bit of the version value; GetVersion sets that bit on the
                // Windows 9x family, so a nonzero result selects pfnWin9x.
                kx = GetVersion() >> 31 != 0;
                flag = true;
            }
            finally
            {
                if (!flag)
                {
                    ln &= 0xFFFFFFFE;
                }
            }
        }
        void* value;
        if (kx)
        {
            value = pfnWin9x;
        }
        else
        {
            value = pfnNT;
        }
        InterlockedExchange((int*)ppThunk, (int)value);
    }

    /// <summary>
    /// The span is one 8-byte value, copied as a single ulong.
    /// </summary>
    [SpecialName]
    internal unsafe static ATL.CFileTimeSpan* CopyFileTimeSpan(ATL.CFileTimeSpan* p, ATL.CFileTimeSpan* span)
    {
        *(ulong*)p = *(ulong*)span;
        return p;
    }

    /// <summary>
    /// Does no work and always reports 0.
    /// </summary>
    internal static int _AfxInitManaged()
    {
        return 0;
    }

    /// <summary>
    /// Constructs only the member at offset 20 of the destination; no field of arSrc is read.
    /// </summary>
    [SpecialName]
    internal unsafe static CArchive* CopyArchive(CArchive* p, CArchive* arSrc)
    {
        ConstructArchiveMember((ATL.ay*)((int)p + 20));
        return p;
    }

    /// <summary>
    /// Returns the destination unchanged; nothing is read from dcSrc.
    /// </summary>
    [SpecialName]
    internal unsafe static CDumpContext* CopyDumpContext(CDumpContext* p, CDumpContext* dcSrc)
    {
        return p;
    }

    /// <summary>
    /// The first 4 bytes hold the head of a node list, and 0 means no allocations yet.
    /// </summary>
    internal unsafe static ATL._ATL_SAFE_ALLOCA_IMPL.bt* ConstructSafeAllocBuffer(ATL._ATL_SAFE_ALLOCA_IMPL.bt* p)
    {
        *(int*)p = 0;
        return p;
    }

    /// <summary>
    /// Each allocation is a node with an 8-byte header followed by the caller's bytes. The node's
    /// first 4 bytes point to the previous head, and the node becomes the new head, so nodes are
    /// linked newest first. Example: 100 bytes requested gives malloc(108), and the caller receives
    /// node + 8. A malloc failure returns null and leaves the list unchanged.
    /// </summary>
    internal unsafe static void* SafeAllocate(ATL._ATL_SAFE_ALLOCA_IMPL.bt* p, uint nRequestedSize)
    {
        uint num = default(uint);
        // Checked before adding so that nRequestedSize + 8 cannot wrap around; for example,
        // 4294967290 + 8 would wrap to 2.
        if (uint.MaxValue - nRequestedSize >= 8)
        {
            num = nRequestedSize + 8;
        }
        else
        {
            ThrowHResult(-2147024809);
        }
        var val = (ATL._ATL_SAFE_ALLOCA_IMPL.bt.CAtlSafeAllocBufferNode*)malloc(num);
        if (val == null)
        {
            return null;
        }
        *(int*)val = *(int*)p;
        *(int*)p = (int)(void*)val;
        return (void*)((int)val + 8);
    }

    /// <summary>
    /// The pointer slot at offset 0 starts null; the inline storage the buffer helpers fall back to
    /// begins at offset 4.
    /// </summary>
    internal unsafe static ATL.bw* ConstructHeapBuffer(ATL.bw* p)
    {
        *(int*)p = 0;
        return p;
    }

    /// <summary>
    /// Frees the buffer only when the stored pointer is not the inline area at p + 4, that is, when
    /// AllocateHeapBuffer supplied it.
    /// </summary>
    internal unsafe static void DestroyHeapBuffer(ATL.bw* p)
    {
        if (*(int*)p != ((int)p + 4))
        {
            FreeHeapBuffer(p);
        }
    }

    internal unsafe static sbyte* GetHeapBuffer(ATL.bw* p)
    {
        return (sbyte*)*(int*)p;
    }

    /// <summary>
    /// Widening a uint to ulong can never exceed uint.MaxValue, so the first branch always passes.
    /// The real choice is the size: more than 128 elements (bytes here) go to the heap, and 128 or
    /// fewer use the inline area at p + 4. Example: 200 gives malloc(200); 64 gives p + 4.
    /// </summary>
    internal unsafe static sbyte* AllocateElements(ATL.bw* p, uint nElements)
    {
        uint num = default(uint);
        ulong num2 = nElements;
        if (num2 <= uint.MaxValue)
        {
            num = (uint)num2;
        }
        else
        {
            ThrowHResult(-2147024809);
        }
        if (num > 128)
        {
            AllocateHeapBuffer(p, num);
        }
        else
        {
            *(int*)p = ((int)p + 4);
        }
        return (sbyte*)*(int*)p;
    }

    /// <summary>
    /// The pointer at offset 0 is freed only when it differs from the inline area at p + 4, so a
    /// buffer ConvertToAnsi left on the fixed storage is not passed to free.
    /// </summary>
    internal unsafe static void DestroyConversionBuffer(ATL.cd* p)
    {
        sbyte* ptr = (sbyte*)*(int*)p;
        if (ptr != (sbyte*)((int)p + 4))
        {
            free(ptr);
        }
    }

    internal unsafe static sbyte* GetConversionBuffer(ATL.cd* p)
    {
        return (sbyte*)*(int*)p;
    }

    /// <summary>
    /// Uses the same 128-byte threshold as AllocateElements, without the widening check.
    /// </summary>
    internal unsafe static sbyte* AllocateBytes(ATL.bw* p, uint nBytes)
    {
        if (nBytes > 128)
        {
            AllocateHeapBuffer(p, nBytes);
        }
        else
        {
            *(int*)p = ((int)p + 4);
        }
        return (sbyte*)*(int*)p;
    }

    /// <summary>
    /// Frees whatever pointer is stored, without checking for the inline area; DestroyHeapBuffer
    /// makes that check before calling it.
    /// </summary>
    internal unsafe static void FreeHeapBuffer(ATL.bw* p)
    {
        free((void*)*(int*)p);
    }

    /// <summary>
    /// A null input leaves a null buffer pointer. Otherwise the buffer is sized at 4 bytes per
    /// UTF-16 unit, terminator included. It starts on the fixed storage at p + 4 and moves to the
    /// heap when it needs more than 128 bytes. Example: "abc" is 4 units, so 16 bytes on the fixed
    /// storage; a 40-character string is 41 units, so 164 bytes from calloc.
    /// </summary>
    internal unsafe static void ConvertToAnsi(ATL.cd* p, char* psz, uint nConvertCodePage)
    {
        if (psz == null)
        {
            *(int*)p = 0;
            return;
        }
        // The +1 counts the terminator, so WideCharToMultiByte converts and writes it as well, and
        // the result is null-terminated.
        int num = lstrlenW(psz) + 1;
        // << 2 allows 4 output bytes per input unit, enough for the multibyte code pages this is
        // used with.
        int num2 = num << 2;
        AllocateConversionBuffer((sbyte**)p, num2, (sbyte*)((int)p + 4), 128);
        if (0 == WideCharToMultiByte(nConvertCodePage, 0u, psz, num, *(sbyte**)p, num2, null, null))
        {
            // Error 122 (buffer too small) leads to a size query with a null output buffer, then a
            // retry with exactly that size. Any other failure, or a failed retry, ends in
            // ThrowLastError.
            if (GetLastError() == 122)
            {
                num2 = WideCharToMultiByte(nConvertCodePage, 0u, psz, num, null, 0, null, null);
                AllocateConversionBuffer((sbyte**)p, num2, (sbyte*)((int)p + 4), 128);
                if (0 != WideCharToMultiByte(nConvertCodePage, 0u, psz, num, *(sbyte**)p, num2, null, null))
                {
                    return;
                }
            }
            ThrowLastError();
        }
    }

    /// <summary>
    /// Skips the same 8-byte header whose end SafeAllocate returns to callers.
    /// </summary>
    internal unsafe static void* GetNodeData(ATL._ATL_SAFE_ALLOCA_IMPL.bt.CAtlSafeAllocBufferNode* p)
    {
        return (void*)((int)p + 8);
    }

    /// <summary>
    /// Throws the out-of-memory HRESULT when malloc returns null; on success, the new pointer
    /// replaces the value at offset 0.
    /// </summary>
    internal unsafe static void AllocateHeapBuffer(ATL.bw* p, uint nBytes)
    {
        sbyte* ptr = (sbyte*)malloc(nBytes);
        if (ptr == null)
        {
            ThrowHResult(-2147024882);
        }
        *(int*)p = (int)ptr;
    }

    /// <summary>
    /// Example: 4294967290 + 10 gives uint.MaxValue - 4294967290 = 5 &lt; 10, so the
    /// invalid-argument code is returned and *ptResult is left unchanged. 4294967290 + 5 fits
    /// exactly and returns 0.
    /// </summary>
    internal unsafe static int TryAdd(uint* ptResult, uint tLeft, uint tRight)
    {
        if (uint.MaxValue - tLeft < tRight)
        {
            return -2147024809;
        }
        *(int*)ptResult = (int)(tLeft + tRight);
        return 0;
    }

    /// <summary>
    /// Throwing counterpart of TryAdd: overflow raises the invalid-argument HRESULT through
    /// ThrowHResult instead of returning a code.
    /// </summary>
    internal static uint CheckedAdd(uint tLeft, uint tRight)
    {
        uint result = default(uint);
        if (uint.MaxValue - tLeft >= tRight)
        {
            result = tLeft + tRight;
        }
        else
        {
            ThrowHResult(-2147024809);
        }
        return result;
    }

    /// <summary>
    /// Throwing counterpart of TryMultiplyUInt, using the same 64-bit product test.
    /// </summary>
    internal static uint CheckedMultiply(uint tLeft, uint tRight)
    {
        ulong num = (ulong)tLeft * (ulong)tRight;
        uint result = default(uint);
        if (num <= uint.MaxValue)
        {
            result = (uint)num;
        }
        else
        {
            ThrowHResult(-2147024809);
        }
        return result;
    }

    /// <summary>
    /// nFixedBufferLength is not consulted; only whether pBuff is the fixed buffer decides whether
    /// free is called.
    /// </summary>
    internal unsafe static void FreeConversionBuffer(sbyte* pBuff, sbyte* pszFixedBuffer, int nFixedBufferLength)
    {
        if (pBuff != pszFixedBuffer)
        {
            free(pBuff);
        }
    }

    /// <summary>
    /// There are three cases, based on where the buffer currently is. If it is still on the fixed
    /// buffer, it calls calloc when nLength exceeds the fixed length and stays put otherwise. If it
    /// is on the heap and nLength is still above the fixed length, it calls _recalloc. If it is on
    /// the heap and small enough now, it frees the heap block and returns to the fixed buffer.
    /// Example with fixed length 128: 200 calls calloc(200), then 300 calls _recalloc to 300, then
    /// 50 frees and returns to the fixed buffer.
    /// </summary>
    internal unsafe static void AllocateConversionBuffer(sbyte** ppBuff, int nLength, sbyte* pszFixedBuffer, int nFixedBufferLength)
    {
        // A null slot, a negative length or a null fixed buffer is rejected with the
        // invalid-argument HRESULT before any memory is touched.
        if (ppBuff == null)
        {
            ThrowHResult(-2147024809);
        }
        if (nLength < 0)
        {
            ThrowHResult(-2147024809);
        }
        if (pszFixedBuffer == null)
        {
            ThrowHResult(-2147024809);
        }
        uint num = (uint)(*(int*)ppBuff);
        if ((int)num == (int)(void*)pszFixedBuffer)
        {
            *ppBuff = ((nLength > nFixedBufferLength) ? (sbyte*)calloc((uint)nLength, 1u) : pszFixedBuffer);
        }
        else if (nLength > nFixedBufferLength)
        {
            sbyte* ptr = (sbyte*)_recalloc((void*)num, (uint)nLength, 1u);
            if (ptr == null)
            {
                ThrowHResult(-2147024882);
            }
            *ppBuff = ptr;
        }
        else
        {
            free((void*)num);
            *ppBuff = pszFixedBuffer;
        }
        // Catches a failed calloc from the first case; a failed _recalloc has already thrown.
        if (*ppBuff == null)
        {
            ThrowHResult(-2147024882);
        }
    }

    /// <summary>
    /// Hands one dialog run to a worker thread. It creates a new AutoResetEvent, puts a native copy
    /// of parameter and the caller's ffBauteilData pointer into static SteelProfile_Work fields,
    /// starts CallBewRandReinfDlg on a new thread, and blocks until the event is set. Unlike the
    /// other entry points, it does not clear the rule or layer pointers. Because all inputs and the
    /// result are shared statics, calls must not overlap.
    /// </summary>
    internal unsafe static int CallBewRandReinfAttribsDlg(NemGUIParameter* parameter, NmFtFFBauteilParam* ffBauteilData)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        // Allocates 20 bytes for the NemGUIParameter copy; GuiParameterCopy then copy-constructs
        // the caller's parameter into it.
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            // flag becomes true once construction finishes, including the null-allocation path. If
            // GuiParameterCopy throws, the finally deletes the raw block so it is not lost.
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        // The worker reads these fields, so they must be set before thread.Start.
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_ffBauteilData = ffBauteilData;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.CallBewRandReinfDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        // Waits with no timeout. The result is read after the signal, so the worker must store
        // m_ReturnValue before it sets the event, or this call never returns.
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Follows the same handoff as CallBewRandReinfAttribsDlg, with __CallSteelProfileDlg as the
    /// worker. It sets the steel-profile, trimmer and wall-stiffening rules plus the three wall
    /// layers, dialog type Dlg_Wall_SteelProfile and element type FT_Wall. fertigteiltype is cast
    /// to FertigteilType without validation.
    /// </summary>
    internal unsafe static int CallSteelProfileWallDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtSteelprofileCalcRules* SteelprofileCalcRules, NmFtTrimmerCalcRules* TrimmerCalcRules, NmFtWallStiffeningAnchorsCalcRules* WallStiffeningAnchorsCalcRules, NmFtWallLayerAttributes* WallLayerAttributes_Auss, NmFtWallLayerAttributes* WallLayerAttributes_Prof, NmFtWallLayerAttributes* WallLayerAttributes_Inn)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        // All eight rule and layer pointers are cleared first, so the worker sees null for every
        // input this dialog does not use instead of values left over from an earlier call.
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = SteelprofileCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = TrimmerCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = WallStiffeningAnchorsCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = WallLayerAttributes_Auss;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = WallLayerAttributes_Prof;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = WallLayerAttributes_Inn;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Wall_SteelProfile;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Wall;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Floor counterpart: sets the steel-profile, trimmer, floor-anchor and
    /// additional-base-reinforcement rules. The wall-stiffening pointer and the three layer
    /// pointers stay null.
    /// </summary>
    internal unsafe static int CallSteelProfileFloorDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtSteelprofileCalcRules* SteelprofileCalcRules, NmFtTrimmerCalcRules* TrimmerCalcRules, NmFtFloorAnchorsCalcRules* FloorAnchorsCalcRules, NmGbAddBaseReinfCalcRules* AddBaseReinfCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = SteelprofileCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = TrimmerCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = FloorAnchorsCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = AddBaseReinfCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Floor_SteelProfile;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Floor;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Here the element type comes from the caller rather than being fixed, and only the
    /// steel-profile rules are set after the reset.
    /// </summary>
    internal unsafe static int CallSteelprofileCalcRulesDlg(NemGUIParameter* parameter, int elementtype, int fertigteiltype, NmFtSteelprofileCalcRules* SteelprofileCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = SteelprofileCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Steelprofile_CalcRules;
        SteelProfileExports.SteelProfile_Work.m_pElementType = (ElementType)elementtype;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        // After the worker signals, the native parameter copy is deleted and the shared pointer
        // cleared, so no later reader sees a freed block.
        delete(SteelProfileExports.SteelProfile_Work.m_pParameter);
        SteelProfileExports.SteelProfile_Work.m_pParameter = null;
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Only m_pTrimmerCalcRules is set after the reset; the element type comes from the caller.
    /// </summary>
    internal unsafe static int CallTrimmerCalcRulesDlg(NemGUIParameter* parameter, int elementtype, int fertigteiltype, NmFtTrimmerCalcRules* TrimmerCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = TrimmerCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Trimmer_CalcRules;
        SteelProfileExports.SteelProfile_Work.m_pElementType = (ElementType)elementtype;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Sets only the floor-anchor rules, with dialog type Dlg_Floor_An2Other_CalcRules and element
    /// type FT_Floor.
    /// </summary>
    internal unsafe static int CallFloorAnchorsCalcRulesDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtFloorAnchorsCalcRules* FloorAnchorsCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = FloorAnchorsCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Floor_An2Other_CalcRules;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Floor;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// The same m_pWallStiffeningAnchorsCalcRules field carries the input for the anchors,
    /// stiffening and EBT wall dialogs; the dialog type set below is what tells them apart.
    /// </summary>
    internal unsafe static int CallWallAnchorsCalcRulesDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtWallStiffeningAnchorsCalcRules* AnchorsCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = AnchorsCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_SteelProfile_WallAnchors;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Wall;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Differs from CallWallAnchorsCalcRulesDlg only in its dialog type,
    /// Dlg_SteelProfile_WallStiffening.
    /// </summary>
    internal unsafe static int CallWallStiffeningCalcRulesDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtWallStiffeningAnchorsCalcRules* StiffeningCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = StiffeningCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_SteelProfile_WallStiffening;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Wall;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Uses dialog type Dlg_EBT_Wallcalcrules with element type FT_Wall and the
    /// wall-stiffening/anchor rules.
    /// </summary>
    internal unsafe static int CallEBTWallCalcRulesDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtWallStiffeningAnchorsCalcRules* WallStiffeningAnchorCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = WallStiffeningAnchorCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_EBT_Wallcalcrules;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Wall;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Uses the same dialog type value as CallEBTWallCalcRulesDlg. Element type FT_Floor and the
    /// filled floor-anchor pointer are what differ.
    /// </summary>
    internal unsafe static int CallEBTFloorCalcRulesDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtFloorAnchorsCalcRules* FloorAnchorsCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = FloorAnchorsCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_EBT_Wallcalcrules;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Floor;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Sets only the additional-base-reinforcement rules, with dialog type
    /// Dlg_Floor_AddBaseReinf_CalcRules and element type FT_Floor.
    /// </summary>
    internal unsafe static int CallAddBaseReinfCalcRulesDlg(NemGUIParameter* parameter, int fertigteiltype, NmGbAddBaseReinfCalcRules* AddBaseReinfCalcRules)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = AddBaseReinfCalcRules;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Floor_AddBaseReinf_CalcRules;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Floor;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Sets only the three wall layer pointers, with dialog type Dlg_Wall_WallLayerAttributes and
    /// element type FT_Wall.
    /// </summary>
    internal unsafe static int CallWallLayerAttributesDlg(NemGUIParameter* parameter, int fertigteiltype, NmFtWallLayerAttributes* WallLayerAttributes_Auss, NmFtWallLayerAttributes* WallLayerAttributes_Prof, NmFtWallLayerAttributes* WallLayerAttributes_Inn)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_pSteelprofileCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pTrimmerCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallStiffeningAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pFloorAnchorsCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pAddBaseReinfCalcRules = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = null;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Auss = WallLayerAttributes_Auss;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Prof = WallLayerAttributes_Prof;
        SteelProfileExports.SteelProfile_Work.m_pWallLayerAttributes_Inn = WallLayerAttributes_Inn;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Wall_WallLayerAttributes;
        SteelProfileExports.SteelProfile_Work.m_pElementType = ElementType.FT_Wall;
        SteelProfileExports.SteelProfile_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Runs __CallSteelProfileParamDlg with the profile in m_steelprofile. It does not clear the
    /// rule or layer pointers or set the element and Fertigteil types, so those keep whatever the
    /// previous call left.
    /// </summary>
    internal unsafe static int CallSteelProfileParametersDlg_Manu(NemGUIParameter* parameter, NmFtSteelprofileManu* steelprofile)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_steelprofile = steelprofile;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Manu_SteelprofileAttributes;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileParamDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Differs from the _Manu variant only in its dialog type, Dlg_Modi_SteelprofileAttributes_.
    /// </summary>
    internal unsafe static int CallSteelProfileParametersDlg_Modi(NemGUIParameter* parameter, NmFtSteelprofileManu* steelprofile)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        bool flag = false;
        NemGUIParameter* ptr5;
        try
        {
            if (ptr != null)
            {
                ptr5 = GuiParameterCopy(ptr, parameter);
                flag = true;
            }
            else
            {
                ptr5 = null;
                flag = true;
            }
        }
        finally
        {
            if (!flag)
            {
                delete(ptr);
            }
        }
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr5;
        SteelProfileExports.SteelProfile_Work.m_steelprofile = steelprofile;
        SteelProfileExports.SteelProfile_Work.m_pDlg_Type = DialogType.Dlg_Modi_SteelprofileAttributes_;
        ThreadStart obj = new ThreadStart(SteelProfileExports.SteelProfile_Work.__CallSteelProfileParamDlg);
        Thread thread = new Thread(obj);
        thread.Start();
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// The manual trimmer (ManuAuswechsDlg) of a solid wall and of a sandwich wall's two shells;
    /// a null layer leaves its part out.
    /// </summary>
    internal unsafe static int CallManuAuswechsDlg(NemGUIParameter* parameter, NmFtWallLayerAttributes* massiv, NmFtWallLayerAttributes* sandwichSicht, NmFtWallLayerAttributes* sandwichUnsicht)
    {
        SteelProfileExports.SteelProfile_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)@new(20u);
        // A failed allocation leaves m_pParameter null for the worker.
        SteelProfileExports.SteelProfile_Work.m_pParameter = ptr != null ? GuiParameterCopy(ptr, parameter) : null;
        // These three fields feed SteelProfile_Work.CallManuAuswechsDlg; rule and layer pointers
        // from earlier calls are not cleared here.
        SteelProfileExports.SteelProfile_Work.m_pManuAuswechsMassiv = massiv;
        SteelProfileExports.SteelProfile_Work.m_pManuAuswechsSandwitchSicht = sandwichSicht;
        SteelProfileExports.SteelProfile_Work.m_pManuAuswechsSandwitchUnsicht = sandwichUnsicht;
        new Thread(new ThreadStart(SteelProfileExports.SteelProfile_Work.CallManuAuswechsDlg)).Start();
        // Blocks without a timeout, like the other entry points, until the worker sets the event.
        SteelProfileExports.SteelProfile_Work.m_autoEvent.WaitOne();
        return SteelProfileExports.SteelProfile_Work.m_ReturnValue;
    }

    /// <summary>
    /// Creates a font and, if the first attempt throws ArithmeticException, changes the
    /// floating-point control word with _controlfp and tries once more. It then constructs a
    /// SteelProfileDlg and disposes it immediately. The Font objects are not kept.
    /// </summary>
    internal static void __InitNemSteelProfileGUI()
    {
        try
        {
            Font font = new Font("Microsoft Sans Serif", 8.25f);
        }
        catch (ArithmeticException)
        {
            // The control-word values are passed as written; an ArithmeticException from the
            // second Font constructor is not caught here.
            _controlfp(589855u, 1048575u);
            Font font = new Font("Microsoft Sans Serif", 8.25f);
        }
        IDisposable dispose = new Dormebex.FertigteileGUI.SteelProfileGUI.SteelProfileDlg();
        dispose?.Dispose();
    }

    /// <summary>
    /// Assigns newValue through StringAssign into the string slot that GetMapValueSlot returns for
    /// key.
    /// </summary>
    internal unsafe static void SetMapValue(hx* p, int key, NmBtString* newValue)
    {
        StringAssign(GetMapValueSlot(p, key), newValue);
    }

    /// <summary>
    /// Returns null when the count at offset 12 is 0. Otherwise it returns ~0 (all bits set), so a
    /// non-empty map gives a non-null starting position.
    /// </summary>
    internal unsafe static __POSITION* GetStartPosition(hx* p)
    {
        int num = 0;
        if (*(int*)((int)p + 12) != 0)
        {
            num = ~num;
        }
        return (__POSITION*)num;
    }

    /// <summary>
    /// The array keeps its data pointer at offset 4 and its element count at offset 8.
    /// </summary>
    internal unsafe static int GetReinforcementCount(ia* p)
    {
        return *(int*)((int)p + 8);
    }

    /// <summary>
    /// Elements are 96 bytes apart, starting at the data pointer at offset 4. An index outside
    /// 0..count-1 returns the last element instead of failing. Example: count 3 and index 1 gives
    /// data + 96; index 7 gives data + 192.
    /// </summary>
    internal unsafe static NmFtWallReinforcement* GetReinforcementAt(ia* p, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((int)p + 8))
        {
            return (NmFtWallReinforcement*)(nIndex * 96 + *(int*)((int)p + 4));
        }
        return (NmFtWallReinforcement*)(*(int*)((int)p + 4) + *(int*)((int)p + 8) * 96 - 96);
    }

    /// <summary>
    /// Same array layout as the reinforcement array, with the count at offset 8.
    /// </summary>
    internal unsafe static int GetLayerAttributesCount(ic* p)
    {
        return *(int*)((int)p + 8);
    }

    /// <summary>
    /// Elements are 760 bytes apart, and an out-of-range index gives the last element. Example:
    /// count 2 and index 5 gives data + 760.
    /// </summary>
    internal unsafe static NmFtWallLayerAttributes* GetLayerAttributesAt(ic* p, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((int)p + 8))
        {
            return (NmFtWallLayerAttributes*)(nIndex * 760 + *(int*)((int)p + 4));
        }
        return (NmFtWallLayerAttributes*)(*(int*)((int)p + 4) + *(int*)((int)p + 8) * 760 - 760);
    }

    /// <summary>
    /// Same array layout, with the count at offset 8.
    /// </summary>
    internal unsafe static int GetElementAttributesCount(ie* p)
    {
        return *(int*)((int)p + 8);
    }

    /// <summary>
    /// Elements are 120 bytes apart, and an out-of-range index gives the last element. Example:
    /// count 4 and index -1 gives data + 360.
    /// </summary>
    internal unsafe static NmFtWallElementAttributes* GetElementAttributesAt(ie* p, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((int)p + 8))
        {
            return (NmFtWallElementAttributes*)(nIndex * 120 + *(int*)((int)p + 4));
        }
        return (NmFtWallElementAttributes*)(*(int*)((int)p + 4) + *(int*)((int)p + 8) * 120 - 120);
    }

    /// <summary>
    /// The string sits after the 4-byte key and is the only part that needs destroying.
    /// </summary>
    internal unsafe static void DestroyAssoc(hx.CAssoc* p)
    {
        StringDestroy((NmBtString*)((int)p + 4));
    }

    /// <summary>
    /// The same layout as the association node: a key at offset 0 and the string at offset 4.
    /// </summary>
    internal unsafe static void DestroyPair(hx.CPair* p)
    {
        StringDestroy((NmBtString*)((int)p + 4));
    }

    /// <summary>
    /// Same computation as GetReinforcementAt, including the fallback to the last element.
    /// </summary>
    internal unsafe static NmFtWallReinforcement* ReinforcementAt(ia* p, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((int)p + 8))
        {
            return (NmFtWallReinforcement*)(nIndex * 96 + *(int*)((int)p + 4));
        }
        return (NmFtWallReinforcement*)(*(int*)((int)p + 4) + *(int*)((int)p + 8) * 96 - 96);
    }

    /// <summary>
    /// Same computation as GetLayerAttributesAt, including the fallback to the last element.
    /// </summary>
    internal unsafe static NmFtWallLayerAttributes* LayerAttributesAt(ic* p, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((int)p + 8))
        {
            return (NmFtWallLayerAttributes*)(nIndex * 760 + *(int*)((int)p + 4));
        }
        return (NmFtWallLayerAttributes*)(*(int*)((int)p + 4) + *(int*)((int)p + 8) * 760 - 760);
    }

    /// <summary>
    /// Same computation as GetElementAttributesAt, including the fallback to the last element.
    /// </summary>
    internal unsafe static NmFtWallElementAttributes* ElementAttributesAt(ie* p, int nIndex)
    {
        if (nIndex >= 0 && nIndex < *(int*)((int)p + 8))
        {
            return (NmFtWallElementAttributes*)(nIndex * 120 + *(int*)((int)p + 4));
        }
        return (NmFtWallElementAttributes*)(*(int*)((int)p + 4) + *(int*)((int)p + 8) * 120 - 120);
    }

    /// <summary>
    /// Writes the int key at offset 0, then constructs an empty NmBtString in place at offset 4;
    /// DestroyAssoc undoes only the string.
    /// </summary>
    internal unsafe static hx.CAssoc* ConstructAssoc(hx.CAssoc* p, int key)
    {
        *(int*)p = key;
        StringConstruct((NmBtString*)((int)p + 4));
        return p;
    }

    /// <summary>
    /// Builds the same key-plus-string layout as ConstructAssoc.
    /// </summary>
    internal unsafe static hx.CPair* ConstructPair(hx.CPair* p, int keyval)
    {
        *(int*)p = keyval;
        StringConstruct((NmBtString*)((int)p + 4));
        return p;
    }

    /// <summary>
    /// The unsigned shift means negative keys hash to large values instead of negative ones, and
    /// keys that differ only in their low 4 bits share a hash. Example: 96 through 111 all give 6;
    /// -16 (0xFFFFFFF0) gives 0x0FFFFFFF.
    /// </summary>
    internal static uint HashKey(int key)
    {
        return (uint)key >> 4;
    }

    /// <summary>
    /// Returns 1 for equal and 0 otherwise, so it is an equality test rather than an ordering. A
    /// null pointer raises the invalid-argument exception before any dereference.
    /// </summary>
    internal unsafe static int CompareElements(int* pElement1, int* pElement2)
    {
        if (pElement1 == null || pElement2 == null)
        {
            AfxThrowInvalidArgException();
        }
        return (*pElement1 == *pElement2) ? 1 : 0;
    }

    internal unsafe static void delete(void* p, void* _Where)
    {
    }

    /// <summary>
    /// Placement new: the size is ignored and the object is built at _Where.
    /// </summary>
    internal unsafe static void* @new(uint __unnamed000, void* _Where)
    {
        return _Where;
    }

    /// <summary>
    /// The usable data of a plex block starts right after its 4-byte header.
    /// </summary>
    internal unsafe static void* GetPlexData(CPlex* p)
    {
        return (void*)((int)p + 4);
    }

    /// <summary>
    /// Forwards to the ANSI MessageBoxA unchanged, so the text and caption must be ANSI strings.
    /// </summary>
    internal unsafe static int MessageBox(HWND__* hWnd, sbyte* lpText, sbyte* lpCaption, uint uType)
    {
        return MessageBoxA(hWnd, lpText, lpCaption, uType);
    }

    internal unsafe static void FreeObject(void* p)
    {
        delete(p);
    }

    internal unsafe static void* AllocateObject(uint nSize)
    {
        return @new(nSize);
    }
}
