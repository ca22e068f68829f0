using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.ConstrainedExecution;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;
using System.Windows.Forms;
using ATL;
using ATL._ATL_SAFE_ALLOCA_IMPL;
using CrtImplementationDetails;
using Dormebex.PrecastUnits.Catalog.Layout;

namespace LayoutSettingsVw;

internal unsafe partial class Module1
{
	/// <summary>
	/// OnDomainUnload swaps this from 0 to 1 with Interlocked.Exchange, so only the first unload
	/// notification does the teardown work; ResetUninitializing sets it back to 0 so the guard can
	/// fire again.
	/// </summary>
	[FixedAddressValueType]
	internal static int uninitializing;

	/// <summary>
	/// The four initProgress fields are only set back to Progress.State.Uninitialized by the Reset
	/// methods in this class; they share that starting value.
	/// </summary>
	[FixedAddressValueType]
	internal static Progress.State initProgress1;

	[FixedAddressValueType]
	internal static bool initFlag;

	[FixedAddressValueType]
	internal static Progress.State initProgress2;

	/// <summary>
	/// OnDomainUnload does nothing while this is 0, so unload work is skipped for a module that
	/// never finished initializing; ResetInitialized puts it back to 0.
	/// </summary>
	[FixedAddressValueType]
	internal static int initialized;

	[FixedAddressValueType]
	internal static Progress.State initProgress3;

	[FixedAddressValueType]
	internal static Progress.State initProgress4;

	/// <summary>
	/// Set to 32 by _initatexit_app_domain, which is the number of 4-byte entries that fit in the
	/// 128-byte block that method allocates.
	/// </summary>
	[FixedAddressValueType]
	internal static uint __exit_list_size_app_domain;

	[FixedAddressValueType]
	internal static ObjectRoot thisModuleRoot;

	/// <summary>
	/// Both the begin and end pointers are set to the same encoded address of a fresh block, so an
	/// exit list whose begin equals its end holds no entries yet.
	/// </summary>
	[FixedAddressValueType]
	internal static delegate*<void>* __onexitbegin_app_domain;

	[FixedAddressValueType]
	internal static delegate*<void>* __onexitend_app_domain;

	[FixedAddressValueType]
	internal static _serChunk serChunk;

	/// <summary>
	/// Declared with PreserveSig and Unmanaged but without a DllImport attribute, unlike most
	/// entries below, so no library name or calling convention is stated for it here.
	/// </summary>
	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* _getFiberPtrId();

	/// <summary>
	/// Each DllImport in this class names the LayoutSettingsVw library, sets SetLastError and
	/// suppresses the unmanaged-code security check; Cdecl is used for runtime-library style
	/// functions, StdCall for Win32 style functions, and ThisCall for instance members whose first
	/// argument self stands in for the native object pointer.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void _amsg_exit(int _Code);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void __security_init_cookie();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void Sleep(uint dwMilliseconds);

	/// <summary>
	/// Two overloads exist; Initialize uses the form with an inner exception and passes the message
	/// read back from the string root, or null when a non-Exception object was thrown.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void ThrowModuleLoadException(string message, Exception innerException);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void ThrowModuleLoadException(string message);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void AbortModuleLoad();

	/// <summary>
	/// Cleanup calls this when teardown itself fails, passing both the exception that started the
	/// failed load and the one raised during cleanup, so neither is lost.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void ThrowNestedModuleLoadException(Exception innerException, Exception nestedException);

	/// <summary>
	/// InitializeUninitializer passes OnDomainUnload here, which is how the unload handler in this
	/// class gets hooked up.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void RegisterModuleUninitializer(EventHandler value);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void _cexit();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void terminate();

	/// <summary>
	/// _initatexit_m and _initatexit_app_domain store the result of this call rather than the raw
	/// allocation, so readers of those pointers get the encoded form.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* _encode_pointer(void* _Ptr);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* _decode_pointer(void* _Ptr);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* _encoded_null();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int __FrameUnwindFilter(_EXCEPTION_POINTERS* exceptionPointers);

	/// <summary>
	/// For ThisCall entries the self argument is the object the native member acts on; passing a
	/// pointer of the wrong type or layout is not checked by the declaration.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CString* ConstructString(CString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroyString(CString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void AfxThrowInvalidArgException();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetVersion();

	/// <summary>
	/// CheckedWcscpy wraps this call and turns its nonzero error codes into MFC exceptions.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int wcscpy_s(char* _S1, uint _S1max, char* _S2);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CompareStringA(uint Locale, uint dwCmpFlags, sbyte* lpString1, int cchCount1, sbyte* lpString2, int cchCount2);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int lstrcmpiW(char* lpString1, char* lpString2);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint SysStringByteLen(char* bstr);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void AfxThrowOleException(int sc);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern sbyte* CharUpperA(sbyte* lpsz);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void delete(void* p);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int lstrcmpiA(sbyte* lpString1, sbyte* lpString2);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetLastError();

	/// <summary>
	/// This takes and returns int, so InterlockedExchangePointer and SelectPlatformThunk pass
	/// pointers through int, in line with the 4-byte pointer layout used by the offset arithmetic
	/// throughout this class.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int InterlockedExchange(int* Target, int Value);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern char* CharLowerW(char* lpsz);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetStringTypeExA(uint Locale, uint dwInfoType, sbyte* lpSrcStr, int cchSrc, ushort* lpCharType);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int lstrlenW(char* lpString);

	/// <summary>
	/// ConvertToAnsi uses WideCharToMultiByte from the pair of code-page converters declared here;
	/// MultiByteToWideChar has no caller in the methods shown.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int MultiByteToWideChar(uint CodePage, uint dwFlags, sbyte* lpMultiByteStr, int cbMultiByte, char* lpWideCharStr, int cchWideChar);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CompareStringW(uint Locale, uint dwCmpFlags, char* lpString1, int cchCount1, char* lpString2, int cchCount2);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetEnvironmentVariableA(sbyte* lpName, sbyte* lpBuffer, uint nSize);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DeleteArray(void* p);

	/// <summary>
	/// AllocConversionBuffer uses this to resize a heap buffer it already owns; the second argument
	/// of 1 makes the element count equal the byte count.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* _recalloc(void* memblock, uint _NumOfElements, uint _SizeOfElements);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetStringTypeExW(uint Locale, uint dwInfoType, char* lpSrcStr, int cchSrc, ushort* lpCharType);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern sbyte* CharLowerA(sbyte* lpsz);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int WideCharToMultiByte(uint CodePage, uint dwFlags, char* lpWideCharStr, int cchWideChar, sbyte* lpMultiByteStr, int cbMultiByte, sbyte* lpDefaultChar, int* lpUsedDefaultChar);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void AfxThrowMemoryException();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern char* CharUpperW(char* lpsz);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern char* SysAllocStringByteLen(sbyte* psz, uint len);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int _resetstkoflw();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void NotifyOleSite(COleControlSite* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int VariantCopy(tagVARIANT* pvargDest, tagVARIANT* pvargSrc);

	/// <summary>
	/// Blocks from malloc and calloc are released with free by FreeTempBuffer, DestroyAnsiBuffer
	/// and FreeConversionBuffer; they are not passed to delete.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* malloc(uint _Size);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* calloc(uint _NumOfElements, uint _SizeOfElements);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void free(void* _Memory);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int lstrlenA(sbyte* lpString);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern std.exception* CopyStdException(std.exception* self, std.exception* other);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroyStdException(std.exception* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern sbyte* GetStdExceptionMessage(std.exception* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetEnvironmentVariableW(char* lpName, char* lpBuffer, uint nSize);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void NotifyWinFormsSite(Microsoft.VisualC.MFC.CWinFormsControlSite* self);

	/// <summary>
	/// AllocateObject and CreateSettingsEditorView allocate through this operator, and memory from
	/// it goes back through delete, as DeleteMemory and the Delete...Entry methods do.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* @new(uint size);

	/// <summary>
	/// AssignString has three overloads, taking a wide string, another CString, or a narrow string;
	/// the right one is picked by the argument type at the call site.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CString* AssignString(CString* self, char* value);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroySimpleString(CSimpleString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern IAtlStringMgr* AfxGetStringManager();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CSimpleString* ConstructSimpleString(CSimpleString* self, IAtlStringMgr* initManager);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern sbyte* GetString(CSimpleString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CString* AssignString(CString* self, CString* value);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetCObjectClass();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CDynLinkLibrary* ConstructDynLinkLibrary(CDynLinkLibrary* self, AFX_EXTENSION_MODULE* state, int bSystem);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void AfxTermExtensionModule(AFX_EXTENSION_MODULE* state, int bAll);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int AfxInitExtensionModule(AFX_EXTENSION_MODULE* state, HINSTANCE__* hMod);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetFileEntryItemClass();

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetFileEntryItemRuntimeClass(CFileEntryItem* self);

	/// <summary>
	/// AssignFileEntryItem is the copy used by AddItem and SetItemAtGrow to fill an array slot, so
	/// items are copied into the container rather than stored by pointer.
	/// </summary>
	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CFileEntryItem* ConstructFileEntryItem(CFileEntryItem* self, int number, sbyte* name);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroyFileEntryItem(CFileEntryItem* self);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CFileEntryItem* AssignFileEntryItem(CFileEntryItem* self, CFileEntryItem* other);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetFileEntryContainerClass();

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetFileEntryContainerRuntimeClass(CFileEntryContainer* self);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroyFileEntryContainer(CFileEntryContainer* self);

	/// <summary>
	/// CopyTextToBuffer uses SetCharAt to write a terminator into the string itself, which shortens
	/// the caller's CString in place.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void SetCharAt(CSimpleString* self, int index, sbyte ch);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CString* ResetString(CString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetRuntimeClassOf(CObject* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int memcpy_s(void* _S1, uint _S1max, void* _S2, uint _N);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void* NewArray(uint size);

	/// <summary>
	/// ReadCount, WriteCount, ReadArchive and WriteArchive are the archive primitives used by
	/// SerializeItems, SerializeElements and ReadExact; ReadArchive returns the byte count it
	/// actually read, which those callers compare with the request to detect a short read.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint ReadCount(CArchive* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void WriteCount(CArchive* self, uint count);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint ReadArchive(CArchive* self, void* buffer, uint count);

	/// <summary>
	/// Called with cause 3 and a null archive name when a read returns fewer bytes than requested.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void AfxThrowArchiveException(int cause, sbyte* lpszArchiveName);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void WriteArchive(CArchive* self, void* buffer, uint count);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetStringLength(CSimpleString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CObject* AfxDynamicDownCast(CRuntimeClass* pClass, CObject* pObject);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int lfinipC(int iOption, sbyte* szQual);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern sbyte* lfinigC(int iOption);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int lfztbcC(int iObsolete1, int iObsolete2);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void lfztnr(int* iObsolete1, sbyte* iObsolete2, int* iObsolete3, int* iObsolete4, int* iObsolete5);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void lfztboC(int iObsolete1, int iObsolete2, int iObsolete3, int iObsolete4, int iObsolete5, int iObsolete6, int* iObsolete7, int* iObsolete8);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CString* ConstructString(CString* self, sbyte* value);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void GetRegPath(CString* path, int iObsolete);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern eActCtxResult AfxActivateActCtxWrapper(void* lpActivationContext, uint* lpCookie);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern HINSTANCE__* GetModuleHandleA(sbyte* lpModuleName);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern HINSTANCE__* LoadLibraryA(sbyte* lpLibFileName);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern sbyte* GetStringPointer(CSimpleString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int AfxDeactivateActCtx(uint dwDeactivateFlags, uint ulCookie);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void SetLastError(uint dwErrCode);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_MODULE_STATE* AfxGetModuleState();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern HINSTANCE__* AfxFindResourceHandle(sbyte* lpszName, sbyte* lpszType);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern HBITMAP__* LoadBitmapA(HINSTANCE__* hInstance, sbyte* lpBitmapName);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetSysColor(int nIndex);

	/// <summary>
	/// LoadImageBitmap gets the shared container from GetBitmapContainer and asks it for a bitmap
	/// by numeric ID, then attaches the returned handle to a CBitmap with AttachGdiObject.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern NA_BitmapContainer* GetBitmapContainer();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern HBITMAP__* CreateBitmapFromContainer(NA_BitmapContainer* self, uint dwImage, NA_BitmapSize bitmapSize, uint color, int color16);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int AttachGdiObject(CGdiObject* self, void* hObject);

	/// <summary>
	/// The return value is marshalled as one byte, so native code that returns a one-byte bool maps
	/// straight onto the managed bool.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public static extern bool IsStringEmpty(CSimpleString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int FindChar(CString* self, sbyte ch);

	/// <summary>
	/// The ThisCall entries from here on take the window, view or command-target object as self;
	/// the Form... wrappers later in the class cast a CFormView pointer to CWnd and forward to
	/// several of the accessibility entries.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern _AFX_OCC_DIALOG_INFO* GetOccDialogInfo(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int SetOccDialogInfo(CWnd* self, _AFX_OCC_DIALOG_INFO* pOccDialogInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void PreSubclassWindow(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int WndPreTranslateMessage(CWnd* self, tagMSG* msg);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetAccessibilityHitTest(CWnd* self, int x, int y, tagVARIANT* pvarID);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetAccessibilityLocation(CWnd* self, int* pxLeft, int* pyTop, int* pcxWidth, int* pcyHeight, tagVARIANT varID);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetAccessibleName(CWnd* self, tagVARIANT varID, char** pszName);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetAccessibleChild(CWnd* self, tagVARIANT varID, IDispatch** ppdispObject);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetAccessibleChildCount(CWnd* self, int* pcountChildren);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CScrollBar* GetScrollBarCtrl(CWnd* self, int nBar);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void CalcWindowRect(CWnd* self, tagRECT* lpRect, uint nFlags);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int PreCreateWindow(CWnd* self, tagCREATESTRUCTA* lpCreateStruct);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CreateWnd(CWnd* self, sbyte* lpszClassName, sbyte* lpszWindowName, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, uint nID, CCreateContext* context);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_MSGMAP* GetWndMessageMap(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnCmdMsg(CCmdTarget* self, uint nID, int nCode, void* pExtra, AFX_CMDHANDLERINFO* pHandlerInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetWndRuntimeClass(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CSize* GetWheelScrollDistance(CScrollView* self, CSize* result, CSize sizePage, int nBar, int nPage);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnEndPrintPreview(CView* self, CDC* pDC, CPrintInfo* pInfo, tagPOINT point, CPreviewView* pView);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnBeginPrinting(CView* self, CDC* pDC, CPrintInfo* pInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnEndPrinting(CView* self, CDC* pDC, CPrintInfo* pInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnPrint(CView* self, CDC* pDC, CPrintInfo* pInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnPreparePrinting(CView* self, CPrintInfo* pInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnDraw(CFormView* self, CDC* pDC);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnActivateFrame(CFormView* self, uint nState, CFrameWnd* pDeactivateFrame);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnActivateView(CFormView* self, int nType, CView* pActivateView, CView* pDeactiveView);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnPrepareDC(CScrollView* self, CDC* pDC, CPrintInfo* pInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint OnDragScroll(CView* self, uint dwKeyState, CPoint point);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint OnDropEx(CView* self, COleDataObject* pDataObject, uint dropEffect, uint dropEffectList, CPoint point);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnDrop(CView* self, COleDataObject* pDataObject, uint dropEffect, CPoint point);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnDragLeave(CView* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint OnDragOver(CView* self, COleDataObject* pDataObject, uint dwKeyState, CPoint point);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint OnDragEnter(CView* self, COleDataObject* pDataObject, uint dwKeyState, CPoint point);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnScrollBy(CScrollView* self, CSize sizeLine, int nBar);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnScroll(CScrollView* self, uint nSBCode, uint nPos, int nBar);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int IsSelected(CView* self, CObject* pOleDocument);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern _AFX_OCC_DIALOG_INFO* GetFormOccDialogInfo(CFormView* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int SetFormOccDialogInfo(CFormView* self, _AFX_OCC_DIALOG_INFO* pOccDialogInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CreateControlSite(CWnd* self, COleControlContainer* pCtrlCont, COleControlSite** ppSite, uint nID, _GUID* inFuncInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CreateControlContainer(CWnd* self, COleControlContainer** ppCtrlCont);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int ContinueModal(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int IsFrameWnd(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnWndMsg(CWnd* self, uint nMsg, uint wParam, int lParam, int* pResult);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnInitialUpdate(CView* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int WindowProc(CWnd* self, uint message, uint wParam, int lParam);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnChildNotify(CWnd* self, uint message, uint wParam, int lParam, int* pResult);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int DefWindowProc(CWnd* self, uint nMsg, uint wParam, int lParam);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnAmbientProperty(CWnd* self, COleControlSite* pSite, int dispid, tagVARIANT* pvar);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int EnableWindow(HWND__* hWnd, int bEnable);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnReflectedMessage(CWnd* self, uint nMsg, int wParam, int* pResult);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int SendReflectedMessage(CWnd* self, uint nMsg, int wParam);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnNotifyReflect(CWnd* self, uint nMsg, int wParam, int* pResult);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int SetProxy(CWnd* self, IAccessibleProxy* pProxy);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int put_accName(CWnd* self, tagVARIANT varChild, char* pbstrName);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int put_accValue(CWnd* self, tagVARIANT varChild, char* pbstrValue);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int accDoDefaultAction(CWnd* self, tagVARIANT varChild);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int accHitTest(CWnd* self, int xLeft, int yTop, tagVARIANT* pvarID);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int accNavigate(CWnd* self, int direction, tagVARIANT varStart, tagVARIANT* pvarEnd);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int accLocation(CWnd* self, tagVARIANT varChild, int* pxLeft, int* pyTop, int* pcxWidth, int* pcyHeight);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int accSelect(CWnd* self, int navDir, tagVARIANT varStart);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accKeyboardShortcut(CWnd* self, tagVARIANT varChild, char** pbstrKeyboardShortcut);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accSelection(CWnd* self, tagVARIANT* pvarChild);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accFocus(CWnd* self, tagVARIANT* pvarChild);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accHelp(CWnd* self, tagVARIANT varChild, char** pbstrHelpString);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accHelpTopic(CWnd* self, char** pbstrHelpFile, tagVARIANT varChild, int* pIDTopic);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accIcon(CWnd* self, tagVARIANT varID, char** pIconPath);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accFocusedItem(CWnd* self, tagVARIANT varID, tagVARIANT* pvarFocus);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accState(CWnd* self, tagVARIANT varChild, tagVARIANT* pvarFocusedItem);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accDefaultAction(CWnd* self, tagVARIANT varChild, char** pbstrDefaultAction);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accDescription(CWnd* self, tagVARIANT varChild, char** pbstrDescription);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accName(CWnd* self, tagVARIANT varChild, char** pbstrName);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accChild(CWnd* self, tagVARIANT varChild, IDispatch** ppdispObject);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accChildCount(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int get_accParent(CWnd* self, IDispatch** ppdispParent);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int EnsureStdObject(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void SetAccessibleResult(CWnd* self, int hr);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CreateAccessibleProxy(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnShowState(CWnd* self, uint flags, uint state);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnActivateState(CWnd* self, uint nState, uint bMinimized);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnMinimizeState(CWnd* self, uint nState, uint bMinimized);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CScrollBar* GetViewScrollBarCtrl(CView* self, int nBar);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnToolHitTest(CWnd* self, CPoint point, tagTOOLINFOA* pTI);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void CalcScrollViewRect(CScrollView* self, tagRECT* lpRect, uint nFlags);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int ViewPreCreateWindow(CView* self, tagCREATESTRUCTA* cs);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int IsDialogControl(CWnd* self);

	/// <summary>
	/// Two CreateEx overloads: one takes position, size and raw parent and menu handles, the other
	/// a rectangle, a parent CWnd and a control ID.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CreateEx(CWnd* self, uint dwExStyle, sbyte* lpszClassName, sbyte* lpszWindowName, uint dwStyle, int x, int y, int nWidth, int nHeight, HWND__* hwndParent, HMENU__* nIDorHMenu, void* lpParam);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CreateEx(CWnd* self, uint dwExStyle, sbyte* lpszClassName, sbyte* lpszWindowName, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, uint nID, void* lpParam);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void PostNcDestroy(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern IConnectionPoint* GetConnectionHook(CCmdTarget* self, _GUID* iid);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetExtraConnectionPoints(CCmdTarget* self, CPtrArray* pConnPoints);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern IUnknown* GetInterfaceHook(CCmdTarget* self, void* iid);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int OnCreateAggregates(CCmdTarget* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_EVENTSINKMAP* GetEventSinkMap(CCmdTarget* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_INTERFACEMAP* GetInterfaceMap(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_CONNECTIONMAP* GetConnectionMap(CCmdTarget* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_DISPMAP* GetDispatchMap(CCmdTarget* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_OLECMDMAP* GetCommandMap(CCmdTarget* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetTypeLib(CCmdTarget* self, uint lcid, ITypeLib** ppTypeLib);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CTypeLibCache* GetTypeLibCache(CCmdTarget* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetTypeInfoCount(CCmdTarget* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetDispatchIID(CCmdTarget* self, _GUID* piid);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int IsInvokeAllowed(CCmdTarget* self, int savedData);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void OnFinalRelease(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int ViewOnCmdMsg(CView* self, uint nID, int nCode, void* pExtra, AFX_CMDHANDLERINFO* pHandlerInfo);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CreateControlFromInfo(CWnd* self, CControlCreationInfo* pSubclassInfo, uint nID, tagPOINT* pPoint, tagSIZE* pSize, CWnd* pParentWnd, uint nFlags);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void MFCM80EnsureManagedInitialization();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int CopyRect(tagRECT* lprcDst, tagRECT* lprcSrc);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CControlCreationInfo* ConstructControlCreationInfo(CControlCreationInfo* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroySiteOrWnd(COleControlSiteOrWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void RemoveAt(CPtrList* self, __POSITION* position);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern COleControlContainer* GetControlContainer(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern __POSITION* InsertBefore(CPtrList* self, void* newElement, __POSITION* before);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern COleControlSiteOrWnd* _AfxFindSiteOrWnd(CWnd* pCtrlCont, CWnd* pEventSrc);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int SetWindowPos(HWND__* hWnd, HWND__* hWndInsertAfter, int X, int Y, int cx, int cy, uint uFlags);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern uint GetStyle(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void GetWndRect(CWnd* self, tagRECT* lpRect);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetWindowRect(HWND__* hWnd, tagRECT* lpRect);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CWnd* GetDlgItem(CWnd* self, int nID);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void AfxThrowNotSupportedException();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern IUnknown* GetControlUnknown(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CWnd* GetParentWnd(CWnd* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CString* AppendString(CString* self, sbyte* pszTokenKey);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern sbyte* NSYST_GetResRegBaseStr();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CString* AssignString(CString* self, sbyte* strValue);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void ViewOnDestroy(CView* self);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int FormatResourceString(CString* self, int value, sbyte* text, int flags);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void ReleaseBuffer(CSimpleString* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int FormPreTranslateMessage(CFormView* self, tagMSG* msg);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int DispatchMessageA(tagMSG* lpMsg);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int TranslateMessage(tagMSG* lpMsg);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void SetWindowBounds(CWnd* self, int l, int t, int r, int b, int uFlags);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int GetClientRect(HWND__* hWnd, tagRECT* lpRect);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void ScrollToPosition(CScrollView* self, uint nBar, int x, int y);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CWnd* FromHandle(HWND__* hWnd);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern HWND__* GetActiveWindow();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CWinThread* AfxGetThread();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int SendMessageA(HWND__* hWnd, uint Msg, uint wParam, int lParam);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void FormOnInitialUpdate(CFormView* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int FormCreate(CFormView* self, sbyte* lpszClassName, sbyte* lpszWindowName, uint style, tagRECT* rect, CWnd* pParentWnd, uint nID, CCreateContext* pContext);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern AFX_MSGMAP* GetFormViewMessageMap();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int AfxMessageBox(sbyte* lpszText, uint nType, uint nIDHelp);

	/// <summary>
	/// These runtime hooks take untyped pointers, so the declarations do no checking of what is
	/// passed; none of the methods shown calls them.
	/// </summary>
	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void __CxxUnregisterExceptionObject(void* _S, int _Mode);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int __CxxQueryExceptionSize();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int __CxxDetectRethrow(void* ppExcept);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int __CxxRegisterExceptionObject(void* _S, void* _E);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.Cdecl)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern int __CxxExceptionFilter(void* _ExceptionPointers, void* _PFrameInfo, int _StateCheck, void* _SetupFlag);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroyWnd(CWnd* self);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroyTextUtility(NmLgTextUtility* self);

	[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern NmLgTextUtility* ConstructTextUtility(NmLgTextUtility* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern void DestroyFormView(CFormView* self);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CFormView* DeleteFormView(CFormView* self, uint flags);

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.StdCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CRuntimeClass* GetFormViewClass();

	[DllImport("LayoutSettingsVw", SetLastError = true, CallingConvention = CallingConvention.ThisCall)]
	[MethodImpl(MethodImplOptions.Unmanaged)]
	[SuppressUnmanagedCodeSecurity]
	public static extern CObject* CreateObject(CRuntimeClass* self);

	/// <summary>
	/// Treats uint.MaxValue in __native_dllmain_reason as the idle value; any other value,
	/// including the 0 and 1 tested by the next two methods, counts as being inside the loader
	/// callback.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsInDllMain()
	{
		return __native_dllmain_reason != uint.MaxValue;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsInProcessAttach()
	{
		return __native_dllmain_reason == 1;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsInProcessDetach()
	{
		return __native_dllmain_reason == 0;
	}

	/// <summary>
	/// Same idle test as IsInDllMain, applied to __native_vcclrit_reason instead.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsInVcclrit()
	{
		return __native_vcclrit_reason != uint.MaxValue;
	}

	/// <summary>
	/// Returns true when no loader reason is set, or when a vcclrit reason is set; otherwise it is
	/// false only for reasons 0 and 1. Example: dllmain reason 1 with vcclrit idle gives false,
	/// while reason 2 with vcclrit idle gives true.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool IsSafeForManagedCode()
	{
		if (__native_dllmain_reason == uint.MaxValue)
		{
			return true;
		}
		if (__native_vcclrit_reason != uint.MaxValue)
		{
			return true;
		}
		return __native_dllmain_reason != 1 && __native_dllmain_reason != 0;
	}

	/// <summary>
	/// Returns 0 for any cookie; the KeepAlive call on a boxed constant keeps no object of the
	/// caller alive.
	/// </summary>
	internal static int DoNothing(void* cookie)
	{
		GC.KeepAlive(int.MaxValue);
		return 0;
	}

	/// <summary>
	/// True when HasPerProcess holds and kl is false, or when HasNative holds, kn is false and
	/// __native_startup_state is still __uninitialized; UninitializeDefaultDomain clears kl and kn
	/// and can reset that state, so after it runs this can report true again.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool NeedsInitialization()
	{
		return (HasPerProcess() && !kl) || (HasNative() && !kn && __native_startup_state == __enative_startup_state.__uninitialized);
	}

	/// <summary>
	/// Returns km unchanged; nothing in the methods shown assigns it.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static bool NeedsUninitialization()
	{
		return km;
	}

	/// <summary>
	/// Each Reset method puts one static back to its starting value (0, false or
	/// Progress.State.Uninitialized); none of them touches the counter, the exit lists or the
	/// startup state.
	/// </summary>
	internal static void ResetInitialized()
	{
		initialized = 0;
	}

	internal static void ResetUninitializing()
	{
		uninitializing = 0;
	}

	internal static void ResetInitFlag()
	{
		initFlag = false;
	}

	internal static void ResetInitProgress3()
	{
		initProgress3 = Progress.State.Uninitialized;
	}

	internal static void ResetInitProgress2()
	{
		initProgress2 = Progress.State.Uninitialized;
	}

	internal static void ResetInitProgress4()
	{
		initProgress4 = Progress.State.Uninitialized;
	}

	internal static void ResetInitProgress1()
	{
		initProgress1 = Progress.State.Uninitialized;
	}

	/// <summary>
	/// The message is stored in args before InitializeDefaultDomain runs, so if that call throws,
	/// whoever reads the string root afterwards gets this step's text rather than an earlier one.
	/// </summary>
	internal unsafe static void InitializeDefaultAppDomain(LanguageSupport* args)
	{
		SetStringRoot((StringRoot*)args, "The C++ module failed to load while attempting to initialize the default appdomain.\n");
		InitializeDefaultDomain();
	}

	/// <summary>
	/// Same pattern: the failure text for this step goes into args first, then OnDomainUnload is
	/// registered as the handler for unload events.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static void InitializeUninitializer(LanguageSupport* args)
	{
		SetStringRoot((StringRoot*)args, "The C++ module failed to load during registration for the unload events.\n");
		RegisterModuleUninitializer(OnDomainUnload);
	}

	internal unsafe static void UninitializeAppDomain()
	{
		_app_exit_callback();
	}

	/// <summary>
	/// Runs _exit_callback first, then clears kl; _cexit and the reset of __native_startup_state to
	/// __uninitialized happen only when kw was set, and kw is cleared with them so a second call
	/// skips that part. kn is cleared last and the cookie is not read, so the result is always 0.
	/// </summary>
	internal unsafe static int UninitializeDefaultDomain(void* cookie)
	{
		_exit_callback();
		kl = false;
		if (kw)
		{
			_cexit();
			__native_startup_state = __enative_startup_state.__uninitialized;
			kw = false;
		}
		kn = false;
		return 0;
	}

	/// <summary>
	/// The first test skips modules that never initialized, and the Interlocked.Exchange lets only
	/// one caller past even if unload is signalled twice. ko is then decremented: from 2 to 1 only
	/// the app-domain exit callbacks run, while from 1 to 0 the default-domain teardown runs after
	/// them.
	/// </summary>
	[ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
	[PrePrepareMethod]
	internal unsafe static void OnDomainUnload(object source, EventArgs arguments)
	{
		if (initialized != 0 && Interlocked.Exchange(ref uninitializing, 1) == 0)
		{
			bool lastDomain = Interlocked.Decrement(ref ko) == 0;
			_app_exit_callback();
			if (lastDomain)
			{
				UninitializeDefaultDomain();
			}
		}
	}

	/// <summary>
	/// Mirrors the unload path for a failed load: decrement ko, run the app-domain exit work, and
	/// tear down the default domain when the count hits zero. Any exception here is wrapped
	/// together with the load's original exception; the second catch covers thrown objects that do
	/// not derive from Exception and passes null for the nested one.
	/// </summary>
	[DebuggerStepThrough]
	[ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
	internal unsafe static void Cleanup(LanguageSupport* args, Exception innerException)
	{
		try
		{
			bool num = Interlocked.Decrement(ref ko) == 0;
			UninitializeAppDomain();
			if (num)
			{
				UninitializeDefaultDomain();
			}
		}
		catch (Exception e)
		{
			ThrowNestedModuleLoadException(innerException, e);
		}
		catch
		{
			ThrowNestedModuleLoadException(innerException, null);
		}
	}

	/// <summary>
	/// The increment and the flag are set together inside the finally of an empty try within a
	/// constrained region, so an asynchronous abort cannot land between them; the catch blocks then
	/// call Cleanup only when the increment really happened, keeping the counter balanced. The
	/// rethrown message is whatever text the string root holds at that moment, which each later
	/// step may have replaced.
	/// </summary>
	[ReliabilityContract(Consistency.WillNotCorruptState, Cer.Success)]
	[DebuggerStepThrough]
	internal unsafe static void Initialize(LanguageSupport* args)
	{
		bool flag = false;
		RuntimeHelpers.PrepareConstrainedRegions();
		try
		{
			SetStringRoot((StringRoot*)args, "The C++ module failed to load.\n");
			RuntimeHelpers.PrepareConstrainedRegions();
			try
			{
			}
			finally
			{
				Interlocked.Increment(ref ko);
				flag = true;
			}
			_Initialize(args);
		}
		catch (Exception innerException)
		{
			if (flag)
			{
				Cleanup(args, innerException);
			}
			ThrowModuleLoadException(GetStringRoot((StringRoot*)args), innerException);
		}
		catch
		{
			if (flag)
			{
				Cleanup(args, null);
			}
			ThrowModuleLoadException(GetStringRoot((StringRoot*)args), (Exception)null);
		}
	}

	/// <summary>
	/// Must run before SetStringRoot or GetStringRoot, since both read the GCHandle this stores in
	/// args; DestroyLanguageSupport frees that handle.
	/// </summary>
	internal unsafe static LanguageSupport* ConstructLanguageSupport(LanguageSupport* args)
	{
		AllocStringRoot((StringRoot*)args);
		return args;
	}

	internal unsafe static void DestroyLanguageSupport(LanguageSupport* args)
	{
		FreeStringRoot((StringRoot*)args);
	}

	/// <summary>
	/// Allocates a handle with no target yet and writes its value into the first pointer-sized slot
	/// of nativeData, which is where the other string-root methods read it from.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static StringRoot* AllocStringRoot(StringRoot* nativeData)
	{
		IntPtr intPtr = (IntPtr)GCHandle.Alloc(null);
		*(void**)nativeData = intPtr.ToPointer();
		return nativeData;
	}

	/// <summary>
	/// Reads the handle back as a 32-bit value, frees it and writes 0 so the slot no longer names a
	/// handle.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static void FreeStringRoot(StringRoot* nativeData)
	{
		IntPtr value = new IntPtr(*(int*)nativeData);
		((GCHandle)value).Free();
		*(int*)nativeData = 0;
	}

	/// <summary>
	/// Replaces the target of the existing handle rather than allocating a new one, so the handle
	/// value in nativeData stays the same for later reads.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static StringRoot* SetStringRoot(StringRoot* nativeData, string managed)
	{
		IntPtr value = new IntPtr(*(int*)nativeData);
		GCHandle gCHandle = (GCHandle)value;
		gCHandle.Target = managed;
		return nativeData;
	}

	/// <summary>
	/// Returns null when no message has been stored; a target that is not a string would make the
	/// cast throw InvalidCastException.
	/// </summary>
	internal unsafe static string GetStringRoot(StringRoot* nativeData)
	{
		IntPtr value = new IntPtr(*(int*)nativeData);
		GCHandle gCHandle = (GCHandle)value;
		return (string)gCHandle.Target;
	}

	/// <summary>
	/// Passes the address of acd to _atexit_m_appdomain as a parameterless function pointer.
	/// </summary>
	internal unsafe static void RegisterAppDomainExit()
	{
		_atexit_m_appdomain((delegate*<void>)&acd);
	}

	/// <summary>
	/// The readiness check is repeated after PrepareDomain, so the result reports whether
	/// preparation worked rather than assuming it did.
	/// </summary>
	[DebuggerStepThrough]
	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsAppDomainReady()
	{
		if (!IsDomainReady())
		{
			PrepareDomain();
		}
		return IsDomainReady();
	}

	/// <summary>
	/// When the domain is ready this allocates 128 bytes (32 entries of 4 bytes), stores the
	/// encoded address in both ld and le, sets lc to 32 and returns 1; otherwise nothing is
	/// allocated and 0 is returned.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static int _initatexit_m()
	{
		bool flag = true;
		int result = 0;
		if (IsAppDomainReady() == flag)
		{
			IntPtr intPtr = Marshal.AllocHGlobal(128);
			ld = (delegate*<void>*)_encode_pointer((void*)intPtr);
			le = ld;
			lc = 32u;
			result = 1;
		}
		return result;
	}

	/// <summary>
	/// Same setup as _initatexit_m but for the app-domain exit list fields, and it returns 1 even
	/// when the domain is not ready and nothing was allocated.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static int _initatexit_app_domain()
	{
		bool flag = true;
		if (IsAppDomainReady() == flag)
		{
			IntPtr intPtr = Marshal.AllocHGlobal(128);
			__onexitbegin_app_domain = (delegate*<void>*)_encode_pointer((void*)intPtr);
			__onexitend_app_domain = __onexitbegin_app_domain;
			__exit_list_size_app_domain = 32u;
		}
		return 1;
	}

	/// <summary>
	/// The slot is zeroed before SetRootValue is called, so it never carries whatever the native
	/// memory held before.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static void ConstructRoot(ObjectRoot* nativeData, object value)
	{
		*(int*)nativeData = 0;
		SetRootValue(nativeData, value);
	}

	/// <summary>
	/// A zero slot gives null; any other value is turned back into a GCHandle and returned boxed as
	/// ValueType, so the caller gets the handle itself, not its target.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static ValueType GetRootValue(ObjectRoot* nativeData)
	{
		uint num = (uint)(*(int*)nativeData);
		if (num != 0)
		{
			IntPtr value = new IntPtr(num);
			return GCHandle.FromIntPtr(value);
		}
		return null;
	}

	[DebuggerStepThrough]
	internal static ModuleHandle GetThisModuleHandle()
	{
		return typeof(ThisModule).Module.ModuleHandle;
	}

	/// <summary>
	/// The incoming pointer value is used as a metadata token of this module, resolved to a method
	/// handle and replaced by that method's native entry point.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static delegate*<void*> ResolveMethod(delegate*<void*> methodToken)
	{
		IntPtr functionPointer = GetThisModuleHandle().ResolveMethodHandle((int)(void*)methodToken).GetFunctionPointer();
		return (delegate*<void*>)functionPointer.ToPointer();
	}

	/// <summary>
	/// Maps runtime-library error codes to MFC exceptions: 12 throws a memory exception, 22, 34 and
	/// every unlisted nonzero code throw an invalid-argument exception, and 0 and 80 pass. The code
	/// is returned unchanged only on the non-throwing path; for example 0 comes straight back.
	/// </summary>
	internal static int AfxCrtErrorCheck(int error)
	{
		switch (error)
		{
		case 12:
			AfxThrowMemoryException();
			break;
		case 22:
		case 34:
			AfxThrowInvalidArgException();
			break;
		case 0:
		case 80:
			break;
		default:
			AfxThrowInvalidArgException();
			break;
		}
		return error;
	}

	/// <summary>
	/// The product is formed in 64 bits, then shifted by 2^31 so the whole int range maps to
	/// 0..2^32-1 and one unsigned compare checks both ends. Example: 50000 * 50000 = 2,500,000,000,
	/// plus 2,147,483,648 exceeds 4,294,967,295, so the error code is returned and *piResult is
	/// left untouched; a negative out-of-range product wraps to a huge unsigned value and fails the
	/// same test.
	/// </summary>
	internal unsafe static int MultiplyInt(int* piResult, int iLeft, int iRight)
	{
		long num = (long)iLeft * (long)iRight;
		if ((ulong)(num + 2147483648L) <= 4294967295u)
		{
			*piResult = (int)num;
			return 0;
		}
		return -2147024809;
	}

	/// <summary>
	/// Example: 65536 * 65536 = 4,294,967,296, one more than uint.MaxValue, so the error code is
	/// returned and *piResult is not written.
	/// </summary>
	internal unsafe static int MultiplyUInt(uint* piResult, uint iLeft, uint iRight)
	{
		ulong num = (ulong)iLeft * (ulong)iRight;
		if (num > uint.MaxValue)
		{
			return -2147024809;
		}
		*piResult = (uint)num;
		return 0;
	}

	internal unsafe static void* AllocateMemory(uint nBytes)
	{
		return malloc(nBytes);
	}

	internal unsafe static void FreeMemory(void* p)
	{
		free(p);
	}

	/// <summary>
	/// The exchange goes through the int-based InterlockedExchange, so the pointers are narrowed to
	/// int and widened back.
	/// </summary>
	internal unsafe static void* InterlockedExchangePointer(void** pp, void* pNew)
	{
		return (void*)InterlockedExchange((int*)pp, (int)pNew);
	}

	/// <summary>
	/// The code also produced by the allocation helpers on a null result is turned into an MFC
	/// memory exception; any other value goes to AfxThrowOleException, reached only if the memory
	/// exception call returns.
	/// </summary>
	internal static void ThrowHresult(int hr)
	{
		if (hr == -2147024882)
		{
			AfxThrowMemoryException();
		}
		AfxThrowOleException(hr);
	}

	/// <summary>
	/// A positive Win32 error keeps its low 16 bits and gets 0x80070000 ORed in; for example 5
	/// becomes 0x80070005. Zero and values whose top bit is already set are passed through
	/// unchanged.
	/// </summary>
	internal static void ThrowLastError()
	{
		uint lastError = GetLastError();
		int hr;
		if ((int)lastError > 0)
		{
			hr = (int)((lastError & 0xFFFF) | 0x80070000u);
		}
		else
		{
			hr = (int)lastError;
		}
		ThrowHresult(hr);
	}

	/// <summary>
	/// Uses the same error-to-exception mapping as AfxCrtErrorCheck but returns nothing, so success
	/// is simply returning normally.
	/// </summary>
	internal unsafe static void CheckedWcscpy(char* _S1, uint _S1max, char* _S2)
	{
		switch (wcscpy_s(_S1, _S1max, _S2))
		{
		case 12:
			AfxThrowMemoryException();
			break;
		case 22:
		case 34:
			AfxThrowInvalidArgException();
			break;
		case 0:
		case 80:
			break;
		default:
			AfxThrowInvalidArgException();
			break;
		}
	}

	/// <summary>
	/// Copies by byte length rather than character count, so the copy keeps the source's exact
	/// length including any embedded nulls. A null source yields a null copy with no throw; a null
	/// result from a non-null source is raised as an out-of-memory error after init has already
	/// been written.
	/// </summary>
	[SpecialName]
	internal unsafe static CComBSTR* ConstructBstrCopy(CComBSTR* init, CComBSTR* src)
	{
		char* value;
		char* source = *(char**)src;
		if (source == null)
		{
			value = null;
		}
		else
		{
			value = SysAllocStringByteLen((sbyte*)source, SysStringByteLen(source));
		}
		*(char**)init = value;
		if (*(char**)src != null && value == null)
		{
			ThrowHresult(-2147024882);
		}
		return init;
	}

	/// <summary>
	/// Unlike ConstructBstrCopy this does not throw: a failed allocation returns null, which the
	/// caller cannot tell apart from a null source.
	/// </summary>
	internal unsafe static char* CopyBstr(CComBSTR* src)
	{
		char* source = *(char**)src;
		if (source == null)
		{
			return null;
		}
		return SysAllocStringByteLen((sbyte*)source, SysStringByteLen(source));
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsBstrNull(CComBSTR* src)
	{
		return *(char**)src == null;
	}

	/// <summary>
	/// Zeroing the first two bytes marks the destination as empty before VariantCopy writes into
	/// it. On failure the type tag becomes 10 and the failing code is stored at offset 8, so the
	/// destination records the error before it is thrown.
	/// </summary>
	[SpecialName]
	internal unsafe static CComVariant* ConstructVariantCopy(CComVariant* init, CComVariant* varSrc)
	{
		*(short*)init = 0;
		int num = VariantCopy((tagVARIANT*)init, (tagVARIANT*)varSrc);
		if (num < 0)
		{
			*(short*)init = 10;
			*(int*)((nint)init + 8) = num;
			ThrowHresult(num);
		}
		return init;
	}

	/// <summary>
	/// Returns VariantCopy's code without checking it; callers must test the result themselves.
	/// </summary>
	internal unsafe static int InternalCopyVariant(CComVariant* init, tagVARIANT* pSrc)
	{
		return VariantCopy((tagVARIANT*)init, pSrc);
	}

	/// <summary>
	/// Unlike ConstructVariantCopy the type tag is not cleared first, so init must already hold a
	/// valid variant that VariantCopy can release before copying.
	/// </summary>
	internal unsafe static void CopyVariant(CComVariant* init, tagVARIANT* pSrc)
	{
		int num = VariantCopy((tagVARIANT*)init, pSrc);
		if (num < 0)
		{
			*(short*)init = 10;
			*(int*)((nint)init + 8) = num;
			ThrowHresult(num);
		}
	}

	/// <summary>
	/// The low bit of mz guards a one-time computation of mb from bit 31 of GetVersion; if
	/// GetVersion throws, the finally clears the bit again so the next call retries instead of
	/// using an unset mb. The chosen function pointer is then stored with an atomic exchange, so
	/// concurrent callers write a whole pointer each time.
	/// </summary>
	internal unsafe static void SelectPlatformThunk(void** ppThunk, void* pfnWin9x, void* pfnNT)
	{
		if ((mz & 1) == 0)
		{
			mz |= 1u;
			bool flag = false;
			try
			{
				mb = GetVersion() >> 31 != 0;
				flag = true;
			}
			finally
			{
				if (!flag)
				{
					mz &= 4294967294u;
				}
			}
		}
		void* value = (mb ? pfnWin9x : pfnNT);
		InterlockedExchange((int*)ppThunk, (int)value);
	}

	/// <summary>
	/// The span is a single 8-byte value, so one long copy is the whole copy.
	/// </summary>
	[SpecialName]
	internal unsafe static CFileTimeSpan* CopyFileTimeSpan(CFileTimeSpan* init, CFileTimeSpan* span)
	{
		*(long*)init = *(long*)span;
		return init;
	}

	internal static int _AfxInitManaged()
	{
		return 0;
	}

	/// <summary>
	/// Only the CString member at offset 20 of init is constructed here; no other field of init is
	/// written.
	/// </summary>
	[SpecialName]
	internal unsafe static CArchive* ConstructArchiveCopy(CArchive* init, CArchive* arSrc)
	{
		ConstructString((CString*)((nint)init + 20));
		return init;
	}

	[SpecialName]
	internal unsafe static CDumpContext* ConstructDumpContextCopy(CDumpContext* init, CDumpContext* dcSrc)
	{
		return init;
	}

	/// <summary>
	/// The sender points 236 bytes into the site object, so subtracting 236 gives the start of the
	/// object the notification expects. ForwardToOleSite below uses the same offset.
	/// </summary>
	internal unsafe static void ForwardToWinFormsSite(Microsoft.VisualC.MFC.CWinFormsControlSite* sender, object source, EventArgs e)
	{
		NotifyWinFormsSite((Microsoft.VisualC.MFC.CWinFormsControlSite*)((nint)sender - 236));
	}

	internal unsafe static void ForwardToOleSite(Microsoft.VisualC.MFC.CWinFormsControlSite* sender, object source, EventArgs e)
	{
		NotifyOleSite((COleControlSite*)((nint)sender - 236));
	}

	/// <summary>
	/// A zero head pointer means the buffer owns no nodes yet.
	/// </summary>
	internal unsafe static CAtlSafeAllocBuffer* ConstructSafeAllocBuffer(CAtlSafeAllocBuffer* self)
	{
		*(int*)self = 0;
		return self;
	}

	/// <summary>
	/// Each node gets an 8-byte header ahead of the caller's data; a request larger than
	/// uint.MaxValue - 8, for example 4,294,967,290, is refused with an HRESULT throw instead of
	/// wrapping around. New nodes are pushed on the front: the node's first field takes the old
	/// head and the buffer's head becomes the node. A failed malloc returns null without touching
	/// the list, and the returned address is the node plus 8, matching GetNodeData.
	/// </summary>
	internal unsafe static void* SafeAllocate(CAtlSafeAllocBuffer* self, uint nRequestedSize)
	{
		CAtlSafeAllocBuffer.CAtlSafeAllocBufferNode* ptr;
		uint num = default(uint);
		if (uint.MaxValue - nRequestedSize >= 8)
		{
			num = nRequestedSize + 8;
		}
		else
		{
			ThrowHresult(-2147024809);
		}
		ptr = (CAtlSafeAllocBuffer.CAtlSafeAllocBufferNode*)malloc(num);
		if (ptr == null)
		{
			return null;
		}
		*(int*)ptr = *(int*)self;
		*(CAtlSafeAllocBuffer.CAtlSafeAllocBufferNode**)self = ptr;
		return (void*)((nint)ptr + 8);
	}

	/// <summary>
	/// A zero pointer marks the buffer as having no storage yet.
	/// </summary>
	internal unsafe static CTempBuffer* ConstructTempBuffer(CTempBuffer* self)
	{
		*(int*)self = 0;
		return self;
	}

	/// <summary>
	/// Frees only when the pointer is not the inline area at self + 4; a buffer that was never
	/// allocated still holds 0, and free on null does nothing.
	/// </summary>
	internal unsafe static void DestroyTempBuffer(CTempBuffer* self)
	{
		if (*(sbyte**)self != (sbyte*)((nint)self + 4))
		{
			FreeTempBuffer(self);
		}
	}

	internal unsafe static sbyte* GetTempBuffer(CTempBuffer* self)
	{
		return *(sbyte**)self;
	}

	/// <summary>
	/// Elements are single bytes here, so the byte count equals nElements; widening a uint to ulong
	/// always fits, so the range check passes for any input. Up to 128 bytes uses the inline area
	/// at self + 4 and larger sizes go to the heap: 100 stays inline, 200 calls malloc(200).
	/// </summary>
	internal unsafe static sbyte* AllocateTempBuffer(CTempBuffer* self, uint nElements)
	{
		uint nBytes = default(uint);
		ulong num = nElements;
		if (num <= 4294967295u)
		{
			nBytes = (uint)num;
		}
		else
		{
			ThrowHresult(-2147024809);
		}
		if (nBytes > 128)
		{
			AllocateTempBufferHeap(self, nBytes);
		}
		else
		{
			*(sbyte**)self = (sbyte*)((nint)self + 4);
		}
		return *(sbyte**)self;
	}

	/// <summary>
	/// The heap pointer is freed only when it differs from the inline area at self + 4, the same
	/// rule DestroyTempBuffer uses.
	/// </summary>
	internal unsafe static void DestroyAnsiBuffer(CW2AEX* self)
	{
		sbyte* value = *(sbyte**)self;
		if (value != (sbyte*)((nint)self + 4))
		{
			free(value);
		}
	}

	internal unsafe static sbyte* GetAnsiBuffer(CW2AEX* self)
	{
		return *(sbyte**)self;
	}

	/// <summary>
	/// Same inline-or-heap choice as AllocateTempBuffer, with the size already in bytes.
	/// </summary>
	internal unsafe static sbyte* AllocateTempBufferBytes(CTempBuffer* self, uint nBytes)
	{
		if (nBytes > 128)
		{
			AllocateTempBufferHeap(self, nBytes);
		}
		else
		{
			*(sbyte**)self = (sbyte*)((nint)self + 4);
		}
		return *(sbyte**)self;
	}

	internal unsafe static void FreeTempBuffer(CTempBuffer* self)
	{
		free(*(void**)self);
	}

	/// <summary>
	/// A null source leaves a null pointer in self. Otherwise the length plus one for the
	/// terminator is multiplied by 4, the most bytes a character can take here: "abc" gives 4
	/// characters and 16 bytes, which fits the 128-byte inline area. When the first conversion
	/// fails with last error 122, a second call with no output buffer returns the exact size, the
	/// buffer is resized and the conversion repeated; any other failure, or a failed retry, ends in
	/// ThrowLastError.
	/// </summary>
	internal unsafe static void ConvertToAnsi(CW2AEX* self, char* psz, uint nConvertCodePage)
	{
		if (psz == null)
		{
			*(int*)self = 0;
			return;
		}
		int num = lstrlenW(psz);
		int num2 = ++num;
		int num3 = num2 * 4;
		AllocConversionBuffer((sbyte**)self, num3, (sbyte*)((nint)self + 4), 128);
		if (0 == WideCharToMultiByte(nConvertCodePage, 0u, psz, num2, *(sbyte**)self, num3, null, null))
		{
			if (GetLastError() == 122)
			{
				num3 = WideCharToMultiByte(nConvertCodePage, 0u, psz, num2, null, 0, null, null);
				AllocConversionBuffer((sbyte**)self, num3, (sbyte*)((nint)self + 4), 128);
				if (0 != WideCharToMultiByte(nConvertCodePage, 0u, psz, num2, *(sbyte**)self, num3, null, null))
				{
					return;
				}
			}
			ThrowLastError();
		}
	}

	/// <summary>
	/// Skips the 8-byte node header that SafeAllocate places before the caller's data.
	/// </summary>
	internal unsafe static void* GetNodeData(CAtlSafeAllocBuffer.CAtlSafeAllocBufferNode* self)
	{
		return (void*)((nint)self + 8);
	}

	/// <summary>
	/// Throws on a null result before self is written, so a failed allocation leaves the old
	/// pointer in place.
	/// </summary>
	internal unsafe static void AllocateTempBufferHeap(CTempBuffer* self, uint nBytes)
	{
		sbyte* ptr = (sbyte*)malloc(nBytes);
		if (ptr == null)
		{
			ThrowHresult(-2147024882);
		}
		*(sbyte**)self = ptr;
	}

	/// <summary>
	/// Example: 4,000,000,000 + 300,000,000 fails because uint.MaxValue - 4,000,000,000 is
	/// 294,967,295, less than the right operand; the result is written only when the sum fits.
	/// </summary>
	internal unsafe static int AddUInt(uint* ptResult, uint tLeft, uint tRight)
	{
		if (uint.MaxValue - tLeft < tRight)
		{
			return -2147024809;
		}
		*(int*)ptResult = (int)(tLeft + tRight);
		return 0;
	}

	/// <summary>
	/// Same test as AddUInt but throws on overflow instead of returning a code; on success the
	/// plain sum is returned.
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
			ThrowHresult(-2147024809);
		}
		return result;
	}

	/// <summary>
	/// The product is formed in 64 bits and accepted only if it fits in uint; otherwise the HRESULT
	/// throw is raised.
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
			ThrowHresult(-2147024809);
		}
		return result;
	}

	/// <summary>
	/// The pointer is freed only when it is not the caller's fixed buffer, so the inline area is
	/// never handed to free.
	/// </summary>
	internal unsafe static void FreeConversionBuffer(sbyte* pBuff, sbyte* pszFixedBuffer, int nFixedBufferLength)
	{
		if (pBuff != pszFixedBuffer)
		{
			free(pBuff);
		}
	}

	/// <summary>
	/// Null arguments and negative lengths are rejected first. A current heap buffer is resized
	/// with _recalloc when the new length exceeds the fixed size, or freed in favour of the fixed
	/// buffer when it fits; a current fixed buffer is kept when the length fits and replaced by a
	/// zeroed calloc block when it does not. Example from ConvertToAnsi: 40 characters need 41 * 4
	/// = 164 bytes, more than 128, so calloc(164) is used; the final null test catches a failed
	/// calloc.
	/// </summary>
	internal unsafe static void AllocConversionBuffer(sbyte** ppBuff, int nLength, sbyte* pszFixedBuffer, int nFixedBufferLength)
	{
		if (ppBuff == null)
		{
			ThrowHresult(-2147024809);
		}
		if (nLength < 0)
		{
			ThrowHresult(-2147024809);
		}
		if (pszFixedBuffer == null)
		{
			ThrowHresult(-2147024809);
		}
		sbyte* current = *ppBuff;
		if (current != pszFixedBuffer)
		{
			if (nLength > nFixedBufferLength)
			{
				sbyte* ptr = (sbyte*)_recalloc(current, (uint)nLength, 1u);
				if (ptr == null)
				{
					ThrowHresult(-2147024882);
				}
				*ppBuff = ptr;
			}
			else
			{
				free(current);
				*ppBuff = pszFixedBuffer;
			}
		}
		else if (nLength > nFixedBufferLength)
		{
			*ppBuff = (sbyte*)calloc((uint)nLength, 1u);
		}
		else
		{
			*ppBuff = pszFixedBuffer;
		}
		if (*ppBuff == null)
		{
			ThrowHresult(-2147024882);
		}
	}

	/// <summary>
	/// Each managed...Entry accessor in this class reads a GCHandle stored at offset 4 of the
	/// companion object and casts its target; a null target returns null, and a target of another
	/// type throws InvalidCastException.
	/// </summary>
	internal unsafe static AnchorEntry GetAnchorEntry(CManagedAnchorEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (AnchorEntry)gCHandle.Target;
	}

	/// <summary>
	/// Each native entry keeps a pointer to its managed companion at offset 4, so going from a
	/// native entry to the managed object takes this call followed by the matching Get...Entry
	/// call.
	/// </summary>
	internal unsafe static CManagedAnchorEntry* GetManagedAnchorEntry(CAnchorEntry* self)
	{
		return *(CManagedAnchorEntry**)((nint)self + 4);
	}

	/// <summary>
	/// GCHandle.Alloc with one argument creates a normal handle, which keeps the settings object
	/// alive until FreeLayoutSettingsRoot frees it.
	/// </summary>
	internal unsafe static LayoutSettingsObjectRoot* AllocLayoutSettingsRoot(LayoutSettingsObjectRoot* nativeData, LayoutSettingsObject managed)
	{
		IntPtr intPtr = (IntPtr)GCHandle.Alloc(managed);
		*(void**)nativeData = intPtr.ToPointer();
		return nativeData;
	}

	[DebuggerStepThrough]
	internal unsafe static void FreeLayoutSettingsRoot(LayoutSettingsObjectRoot* nativeData)
	{
		// Frees the handle and zeroes the slot; reading the object through this root afterwards
		// would use a handle value of 0.
		IntPtr value = new IntPtr(*(int*)nativeData);
		((GCHandle)value).Free();
		*(int*)nativeData = 0;
	}

	internal unsafe static LayoutSettingsObject GetLayoutSettingsObject(LayoutSettingsObjectRoot* nativeData)
	{
		IntPtr value = new IntPtr(*(int*)nativeData);
		GCHandle gCHandle = (GCHandle)value;
		return (LayoutSettingsObject)gCHandle.Target;
	}

	internal unsafe static void DumpObject(CObject* self, CDumpContext* dc)
	{
	}

	internal unsafe static void AssertValidObject(CObject* self)
	{
	}

	internal unsafe static void SerializeObject(CObject* self, CArchive* ar)
	{
	}

	internal unsafe static void DeleteMemory(void* p)
	{
		delete(p);
	}

	internal unsafe static CaptionCellEntry GetCaptionCellEntry(CManagedCaptionCellEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (CaptionCellEntry)gCHandle.Target;
	}

	internal unsafe static CManagedCaptionCellEntry* GetManagedCaptionCellEntry(CCaptionCellEntry* self)
	{
		return *(CManagedCaptionCellEntry**)((nint)self + 4);
	}

	internal unsafe static IAtlStringMgr* GetStringManager()
	{
		return AfxGetStringManager();
	}

	internal unsafe static LocatedCellEntry GetLocatedCellEntry(CManagedLocatedCellEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (LocatedCellEntry)gCHandle.Target;
	}

	internal unsafe static CManagedLocatedCellEntry* GetManagedLocatedCellEntry(CLocatedCellEntry* self)
	{
		return *(CManagedLocatedCellEntry**)((nint)self + 4);
	}

	internal unsafe static LayoutEntry GetLayoutEntry(CManagedLayoutEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (LayoutEntry)gCHandle.Target;
	}

	internal unsafe static CManagedLayoutEntry* GetManagedLayoutEntry(CLayoutEntry* self)
	{
		return *(CManagedLayoutEntry**)((nint)self + 4);
	}

	internal unsafe static CRuntimeClass* GetBaseClass()
	{
		return GetCObjectClass();
	}

	internal unsafe static IdEntry GetIdEntry(CIdEntryEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (IdEntry)gCHandle.Target;
	}

	internal unsafe static CIdEntryEntry* GetIdEntryEntry(CIdEntry* self)
	{
		return *(CIdEntryEntry**)((nint)self + 4);
	}

	/// <summary>
	/// Performs the same read as GetLayoutSettingsObject.
	/// </summary>
	internal unsafe static LayoutSettingsObject ReadLayoutSettingsObject(LayoutSettingsObjectRoot* nativeData)
	{
		IntPtr value = new IntPtr(*(int*)nativeData);
		GCHandle gCHandle = (GCHandle)value;
		return (LayoutSettingsObject)gCHandle.Target;
	}

	internal unsafe static void DestroyObject(CObject* self)
	{
	}

	internal unsafe static CObject* ConstructObject(CObject* self)
	{
		return self;
	}

	internal unsafe static void* AllocateObject(uint nSize)
	{
		return @new(nSize);
	}

	/// <summary>
	/// The item's name is a CSimpleString at offset 8 and its number an int at offset 4, within the
	/// 12-byte item size used by the container methods below.
	/// </summary>
	internal unsafe static sbyte* GetFileEntryName(CFileEntryItem* self)
	{
		return GetString((CSimpleString*)((nint)self + 8));
	}

	internal unsafe static int GetFileEntryNumber(CFileEntryItem* self)
	{
		return *(int*)((nint)self + 4);
	}

	/// <summary>
	/// The container keeps its data pointer at offset 4 and its element count at offset 8; each
	/// element is 12 bytes.
	/// </summary>
	internal unsafe static int GetItemCount(CFileEntryContainerInfo* self)
	{
		return *(int*)((nint)self + 8);
	}

	/// <summary>
	/// Valid indices are 0 to count - 1, and the address is data + index * 12, so index 3 lands 36
	/// bytes in. Any other index raises the invalid-argument exception, and null is returned only
	/// if that call comes back.
	/// </summary>
	internal unsafe static CFileEntryItem* GetItemAt(CFileEntryContainerInfo* self, int nIndex)
	{
		if (nIndex >= 0 && nIndex < *(int*)((nint)self + 8))
		{
			return (CFileEntryItem*)(nIndex * 12 + *(int*)((nint)self + 4));
		}
		AfxThrowInvalidArgException();
		return null;
	}

	/// <summary>
	/// The container is grown to count + 1 before the copy, and the data pointer is read from
	/// offset 4 after the resize, so the copy goes into the grown storage. The returned value is
	/// the old count, which is the new item's index: adding to a 2-item container returns 2.
	/// </summary>
	internal unsafe static int AddItem(CFileEntryContainerInfo* self, CFileEntryItem* newElement)
	{
		int num = *(int*)((nint)self + 8);
		if (num < 0)
		{
			AfxThrowInvalidArgException();
		}
		SetFileEntryContainerSize(self, num + 1, -1);
		AssignFileEntryItem((CFileEntryItem*)(num * 12 + *(int*)((nint)self + 4)), newElement);
		return num;
	}

	/// <summary>
	/// Bit 0 of the archive flags at offset 24 clear means storing, the inverse of what IsStoring
	/// returns. Storing writes the count; loading reads it and resizes first, so the element pass
	/// that follows always covers the container's current count in either direction.
	/// </summary>
	internal unsafe static void SerializeItems(CFileEntryContainerInfo* self, CArchive* ar)
	{
		if ((*(int*)((nint)ar + 24) & 1) == 0)
		{
			WriteCount(ar, (uint)(*(int*)((nint)self + 8)));
		}
		else
		{
			uint nNewSize = ReadCount(ar);
			SetFileEntryContainerSize(self, (int)nNewSize, -1);
		}
		SerializeElements(ar, (CFileEntryItem*)(*(int*)((nint)self + 4)), *(int*)((nint)self + 8));
	}

	/// <summary>
	/// A negative index throws; an index at or past the count grows the container to index + 1
	/// first, so with 2 items an index of 5 gives size 6, and the item is then copied into its
	/// slot.
	/// </summary>
	internal unsafe static void SetItemAtGrow(CFileEntryContainerInfo* self, int nIndex, CFileEntryItem* newElement)
	{
		if (nIndex < 0)
		{
			AfxThrowInvalidArgException();
		}
		if (nIndex >= *(int*)((nint)self + 8))
		{
			SetFileEntryContainerSize(self, nIndex + 1, -1);
		}
		AssignFileEntryItem((CFileEntryItem*)(nIndex * 12 + *(int*)((nint)self + 4)), newElement);
	}

	/// <summary>
	/// A null element pointer is accepted only when nCount is 0, in which case both loops do
	/// nothing. Items are moved as raw 12-byte blocks in chunks of at most 178,956,970 items, since
	/// 178,956,970 * 12 = 2,147,483,640 still fits in int; 10 items go out as one 120-byte write.
	/// On loading, a read shorter than the chunk raises the archive exception with cause 3.
	/// </summary>
	internal unsafe static void SerializeElements(CArchive* ar, CFileEntryItem* pElements, int nCount)
	{
		if (nCount != 0 && pElements == null)
		{
			AfxThrowInvalidArgException();
		}
		int num;
		if ((*(int*)((nint)ar + 24) & 1) == 0)
		{
			for (uint num2 = (uint)nCount; num2 > 0; num2 -= (uint)num, pElements = (CFileEntryItem*)(num * 12 + (nint)pElements))
			{
				if (num2 < 178956970)
				{
					num = (int)num2;
				}
				else
				{
					num = 178956970;
				}
				int num3 = num * 12;
				WriteArchive(ar, pElements, (uint)num3);
			}
			return;
		}
		for (uint num2 = (uint)nCount; num2 > 0; num2 -= (uint)num, pElements = (CFileEntryItem*)(num * 12 + (nint)pElements))
		{
			if (num2 < 178956970)
			{
				num = (int)num2;
			}
			else
			{
				num = 178956970;
			}
			int num4 = num * 12;
			uint num5 = (uint)num4;
			if (ReadArchive(ar, pElements, num5) != num5)
			{
				AfxThrowArchiveException(3, null);
			}
		}
	}

	/// <summary>
	/// Uses the same error-to-exception mapping as CheckedWcscpy, here for memcpy_s.
	/// </summary>
	internal unsafe static void CheckedMemcpy(void* _S1, uint _S1max, void* _S2, uint _N)
	{
		switch (memcpy_s(_S1, _S1max, _S2, _N))
		{
		case 12:
			AfxThrowMemoryException();
			break;
		case 22:
		case 34:
			AfxThrowInvalidArgException();
			break;
		case 0:
		case 80:
			break;
		default:
			AfxThrowInvalidArgException();
			break;
		}
	}

	/// <summary>
	/// Placement forms: new returns _Where without allocating and delete releases nothing, so
	/// objects built in caller-owned memory leave that memory to its owner.
	/// </summary>
	internal unsafe static void delete(void* memory, void* place)
	{
	}

	internal unsafe static void* @new(uint size, void* _Where)
	{
		return _Where;
	}

	/// <summary>
	/// A read that returns fewer bytes than requested raises the archive exception with cause 3,
	/// the same check SerializeElements makes per chunk.
	/// </summary>
	internal unsafe static void ReadExact(CArchive* self, void* lpBuf, uint nCount)
	{
		if (ReadArchive(self, lpBuf, nCount) != nCount)
		{
			AfxThrowArchiveException(3, null);
		}
	}

	/// <summary>
	/// Returns 1 when bit 0 of the flags at offset 24 is clear and 0 when it is set.
	/// </summary>
	internal unsafe static int IsStoring(CArchive* self)
	{
		return ~*(int*)((nint)self + 24) & 1;
	}

	/// <summary>
	/// Images 0 to 6 map to the consecutive IDs 3007 to 3013; any other value gives uint.MaxValue.
	/// </summary>
	internal static uint GetResourceBitmapId(uint image)
	{
		return image switch
		{
			0u => 3007u, 
			1u => 3008u, 
			2u => 3009u, 
			3u => 3010u, 
			4u => 3011u, 
			5u => 3012u, 
			6u => 3013u, 
			_ => uint.MaxValue, 
		};
	}

	/// <summary>
	/// Images 0 to 5 map to the listed container IDs; 6 and above give uint.MaxValue, so image 6
	/// has no container entry.
	/// </summary>
	internal static uint GetContainerBitmapId(uint image)
	{
		return image switch
		{
			0u => 13835u, 
			1u => 12893u, 
			2u => 13131u, 
			3u => 13241u, 
			4u => 10203u, 
			5u => 10817u, 
			_ => uint.MaxValue, 
		};
	}

	/// <summary>
	/// Work is done only when bmp is null or its handle at offset 4 is still 0, and only for images
	/// below 7; anything else returns false. Images 0 to 5 take the same IDs as
	/// GetContainerBitmapId, are built by the bitmap container at small size with system color 5,
	/// and always report true. Image 6 falls to the default branch and loads resource 3013 through
	/// GetResourceBitmapId, returning true only if the attach returns 1.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool LoadImageBitmap(uint image, CBitmap* bmp)
	{
		if (bmp == null || *(int*)((nint)bmp + 4) == 0)
		{
			if (image < 7)
			{
				uint num;
				switch (image)
				{
				case 0u:
					num = 13835u;
					break;
				case 1u:
					num = 12893u;
					break;
				case 2u:
					num = 13131u;
					break;
				case 3u:
					num = 13241u;
					break;
				case 4u:
					num = 10203u;
					break;
				case 5u:
					num = 10817u;
					break;
				default:
					if (LoadBitmapResource(bmp, GetResourceBitmapId(image)) != 1)
					{
						return false;
					}
					return true;
				}
				NA_BitmapContainer* bitmapContainer = GetBitmapContainer();
				void* hObject = CreateBitmapFromContainer(bitmapContainer, num, NA_BitmapSize.Small, GetSysColor(5), 1);
				AttachGdiObject((CGdiObject*)bmp, hObject);
				return true;
			}
		}
		return false;
	}

	/// <summary>
	/// A zero first field reports the function pointer as missing.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal unsafe static bool IsFunctionMissing(CComCtlWrapper.CreateMappedBitmap_Type* retVal)
	{
		return *(int*)retVal == 0;
	}

	/// <summary>
	/// The handle at offset 4 is a cache: when empty, the module named by the string at offset 12
	/// is looked up among loaded modules first and loaded only if that lookup fails. Offset 8
	/// records 1 when LoadLibraryA succeeded and 0 when it failed. If both calls fail the cache
	/// stays 0, so the next call tries again.
	/// </summary>
	internal unsafe static HINSTANCE__* GetIsolatedModule(CDllIsolationWrapperBase* self)
	{
		if (*(int*)((nint)self + 4) == 0)
		{
			CSimpleString* ptr = (CSimpleString*)((nint)self + 12);
			HINSTANCE__* moduleHandleA = GetModuleHandleA(GetStringPointer(ptr));
			*(HINSTANCE__**)((nint)self + 4) = moduleHandleA;
			if (moduleHandleA == null)
			{
				HINSTANCE__* hMod = LoadLibraryA(GetStringPointer(ptr));
				*(HINSTANCE__**)((nint)self + 4) = hMod;
				int num = ((hMod != null) ? 1 : 0);
				*(sbyte*)((nint)self + 8) = (sbyte)num;
			}
		}
		return *(HINSTANCE__**)((nint)self + 4);
	}

	/// <summary>
	/// The ID is cut to 16 bits and passed as a pointer value, the integer form of a resource name;
	/// both the resource-handle search and LoadBitmapA use it with resource type value 2, and the
	/// attach result is returned.
	/// </summary>
	internal unsafe static int LoadBitmapResource(CBitmap* self, uint nIDResource)
	{
		ushort nID = (ushort)nIDResource;
		return AttachGdiObject((CGdiObject*)self, LoadBitmapA(AfxFindResourceHandle((sbyte*)(uint)nID, (sbyte*)2), (sbyte*)(uint)nID));
	}

	/// <summary>
	/// A null object gives a null handle instead of a read through a null pointer; otherwise the
	/// handle at offset 4 is returned.
	/// </summary>
	internal unsafe static void* GetSafeHandle(CGdiObject* self)
	{
		void* result;
		if (self == null)
		{
			result = null;
		}
		else
		{
			result = *(void**)((nint)self + 4);
		}
		return result;
	}

	/// <summary>
	/// The entry is always destructed; its memory is released only when bit 0 of l is set, which
	/// lets the same call serve both in-place and heap-owned objects. The returned pointer is freed
	/// memory when that bit is set.
	/// </summary>
	internal unsafe static void* DeleteSectionCellEntry(CSectionCellEntry* self, uint l)
	{
		DestructSectionCellEntry(self);
		if ((l & 1) != 0)
		{
			delete(self);
		}
		return self;
	}

	internal unsafe static SectionCellEntry GetSectionCellEntry(CManagedSectionCellEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (SectionCellEntry)gCHandle.Target;
	}

	internal unsafe static CManagedSectionCellEntry* GetManagedSectionCellEntry(CSectionCellEntry* self)
	{
		return *(CManagedSectionCellEntry**)((nint)self + 4);
	}

	internal unsafe static CObject* CreateSettingsEditorView()
	{
		CSettingsEditorView* ptr = (CSettingsEditorView*)@new(244u);
		bool flag = false;
		CSettingsEditorView* result;
		try
		{
			if (ptr != null)
			{
				result = ConstructSettingsEditorView(ptr);
			}
			else
			{
				result = null;
			}
			flag = true;
		}
		finally
		{
			if (!flag)
			{
				___CxxCallUnwindDelDtor((delegate*<void*, void>)&DeleteMemory, (void*)ptr);
			}
		}
		return (CObject*)result;
	}

	internal unsafe static CRuntimeClass* GetFormViewBaseClass()
	{
		return GetFormViewClass();
	}

	internal unsafe static void DestroyEditorControl(Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* self)
	{
		DestroyWnd((CWnd*)self);
	}

	/// <summary>
	/// The hosted control wrapper lives 160 bytes into the view. It is created with ID 3000 and the
	/// parent window taken from offset 4 of pDX, but only when it has no window handle at offset 32
	/// and no control IUnknown, so repeated data exchange does not create it twice; a failed
	/// creation throws the not-supported exception.
	/// </summary>
	internal unsafe static void DoDataExchange(CSettingsEditorView* self, CDataExchange* pDX)
	{
		Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* ptr = (Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl*)((nint)self + 160);
		if (*(int*)((nint)ptr + 32) == 0 && GetControlUnknown((CWnd*)ptr) == null && CreateManagedControl(ptr, 0u, 3000, *(CWnd**)((nint)pDX + 4)) == 0)
		{
			AfxThrowNotSupportedException();
		}
	}

	internal unsafe static AFX_MSGMAP* GetMessageMap(CSettingsEditorView* self)
	{
		return GetSettingsEditorViewMessageMap();
	}

	/// <summary>
	/// The site pointer sits 240 bytes into the view; a null site returns null, and a hosted
	/// control that is not a SettingsEditor makes the cast throw InvalidCastException.
	/// </summary>
	internal unsafe static Dormebex.PrecastUnits.Catalog.Layout.SettingsEditor GetSettingsEditor(CSettingsEditorView* self)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* ptr = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)((nint)self + 240);
		Control control = null;
		if (ptr != null)
		{
			control = GetSiteControl(ptr);
		}
		return (Dormebex.PrecastUnits.Catalog.Layout.SettingsEditor)control;
	}

	/// <summary>
	/// The message field is read at offset 4 and wParam at offset 8; for message 256 with wParam 46
	/// the message is translated and dispatched at once and 1 is returned, so the form view's own
	/// pretranslation never sees it. Every other message goes to FormPreTranslateMessage.
	/// </summary>
	internal unsafe static int PreTranslateMessage(CSettingsEditorView* self, tagMSG* pMsg)
	{
		if (*(int*)((nint)pMsg + 4) == 256 && *(int*)((nint)pMsg + 8) == 46)
		{
			TranslateMessage(pMsg);
			DispatchMessageA(pMsg);
			return 1;
		}
		return FormPreTranslateMessage((CFormView*)self, pMsg);
	}

	/// <summary>
	/// A string longer than nMaxCount - 1 is cut by writing a terminator at that index, which
	/// shortens the caller's CString in place. The copy includes the terminator and the returned
	/// count is measured again over lpString. Example: "ABCDEF" with nMaxCount 4 is cut to "ABC",
	/// copied, and 3 is returned.
	/// </summary>
	internal unsafe static int CopyTextToBuffer(CString* szText, sbyte* lpString, int nMaxCount)
	{
		int num = nMaxCount - 1;
		if (GetStringLength((CSimpleString*)szText) > num)
		{
			SetCharAt((CSimpleString*)szText, num, 0);
		}
		sbyte* value = GetString((CSimpleString*)szText);
		sbyte* ptr = lpString;
		sbyte b;
		do
		{
			b = *value;
			*ptr = b;
			value++;
			ptr++;
		}
		while (b != 0);
		sbyte* ptr2 = lpString;
		if (*lpString != 0)
		{
			do
			{
				ptr2++;
			}
			while (*ptr2 != 0);
		}
		return (int)(ptr2 - lpString);
	}

	/// <summary>
	/// The editor's closing handler runs before ViewOnDestroy, so it executes while the base view
	/// has not yet been torn down; with no site or no control, only the base destroy runs.
	/// </summary>
	internal unsafe static void OnDestroy(CSettingsEditorView* self)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* ptr = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)((nint)self + 240);
		Dormebex.PrecastUnits.Catalog.Layout.SettingsEditor settingsEditor = null;
		if (ptr != null)
		{
			settingsEditor = (Dormebex.PrecastUnits.Catalog.Layout.SettingsEditor)GetSiteControl(ptr);
		}
		if (settingsEditor != null)
		{
			settingsEditor.SettingsEditor_Closing();
		}
		ViewOnDestroy((CView*)self);
	}

	/// <summary>
	/// The control wrapper keeps its site pointer at offset 80, not at the 240 used by the view, so
	/// the two lookups are not interchangeable.
	/// </summary>
	internal unsafe static Dormebex.PrecastUnits.Catalog.Layout.SettingsEditor GetEditorControl(Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* self)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* ptr = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)((nint)self + 80);
		Control control = null;
		if (ptr != null)
		{
			control = GetSiteControl(ptr);
		}
		return (Dormebex.PrecastUnits.Catalog.Layout.SettingsEditor)control;
	}

	/// <summary>
	/// Same creation test as DoDataExchange, but with the caller's control ID and wrapper instead
	/// of the fixed ones.
	/// </summary>
	internal unsafe static void DdxManagedControl(CDataExchange* pDX, int nIDC, Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* control)
	{
		if (*(int*)((nint)control + 32) == 0 && GetControlUnknown((CWnd*)control) == null && CreateManagedControl(control, 0u, nIDC, *(CWnd**)((nint)pDX + 4)) == 0)
		{
			AfxThrowNotSupportedException();
		}
	}

	/// <summary>
	/// Same destruct-then-maybe-free rule as DeleteSectionCellEntry: bit 0 of l decides whether the
	/// memory is released.
	/// </summary>
	internal unsafe static void* DeleteSiteOrWnd(COleControlSiteOrWnd* self, uint l)
	{
		DestroySiteOrWnd(self);
		if ((l & 1) != 0)
		{
			delete(self);
		}
		return self;
	}

	/// <summary>
	/// Reads the Handle of the site's control; this creates the control's window if it does not
	/// exist yet, since Control.Handle does that on first access.
	/// </summary>
	internal unsafe static HWND__* GetControlHandle(Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* self)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* ptr = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)((nint)self + 80);
		Control control = null;
		if (ptr != null)
		{
			control = GetSiteControl(ptr);
		}
		return (HWND__*)control.Handle.ToPointer();
	}

	/// <summary>
	/// Passes typeof(SettingsEditor), so the control created inside the wrapper is a
	/// SettingsEditor, which is the type GetSettingsEditor and GetEditorControl cast to.
	/// </summary>
	internal unsafe static int CreateSettingsEditor(Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* self, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, int nID)
	{
		return CreateManagedControl(self, typeof(Dormebex.PrecastUnits.Catalog.Layout.SettingsEditor), dwStyle, rect, pParentWnd, nID);
	}

	/// <summary>
	/// The window handle is read from offset 32 of the CWnd, the same offset used by GetSafeHwnd,
	/// GetWindowRectangle and GetClientRectangle.
	/// </summary>
	internal unsafe static void EnableWnd(CWnd* self)
	{
		EnableWindow(*(HWND__**)((nint)self + 32), 1);
	}

	internal unsafe static void DisableWnd(CWnd* self)
	{
		EnableWindow(*(HWND__**)((nint)self + 32), 0);
	}

	/// <summary>
	/// The Form... wrappers forward to the CWnd accessibility calls; FormAccLocation also moves
	/// varChild from last place to second to match accLocation's order.
	/// </summary>
	internal unsafe static int FormAccHitTest(CFormView* self, int xLeft, int yTop, tagVARIANT* pvarChild)
	{
		return accHitTest((CWnd*)self, xLeft, yTop, pvarChild);
	}

	internal unsafe static int FormAccLocation(CFormView* self, int* pxLeft, int* pyTop, int* pcxWidth, int* pcyHeight, tagVARIANT varChild)
	{
		return accLocation((CWnd*)self, varChild, pxLeft, pyTop, pcxWidth, pcyHeight);
	}

	internal unsafe static int FormGetAccName(CFormView* self, tagVARIANT varChild, char** pszName)
	{
		return get_accName((CWnd*)self, varChild, pszName);
	}

	internal unsafe static int FormGetAccChild(CFormView* self, tagVARIANT varChild, IDispatch** ppdispChild)
	{
		return get_accChild((CWnd*)self, varChild, ppdispChild);
	}

	/// <summary>
	/// The child count is written through the pointer and 0 is returned for any count.
	/// </summary>
	internal unsafe static int FormGetAccChildCount(CFormView* self, int* pcountChildren)
	{
		*pcountChildren = get_accChildCount((CWnd*)self);
		return 0;
	}

	/// <summary>
	/// Width is right minus left and height is bottom minus top: a rect of (10, 20, 110, 70) gives
	/// 100 by 50, written into resizeRatio, which is returned.
	/// </summary>
	internal unsafe static CSize* GetRectSize(CRect* self, CSize* resizeRatio)
	{
		*(int*)resizeRatio = *(int*)((nint)self + 8) - *(int*)self;
		*(int*)((nint)resizeRatio + 4) = *(int*)((nint)self + 12) - *(int*)((nint)self + 4);
		return resizeRatio;
	}

	internal unsafe static CSize* ConstructSize(CSize* self, int initCX, int initCY)
	{
		*(int*)self = initCX;
		*(int*)((nint)self + 4) = initCY;
		return self;
	}

	/// <summary>
	/// The first two ints of a rect are left and top, so the rect pointer can be read as a point
	/// without copying.
	/// </summary>
	internal unsafe static CPoint* GetTopLeft(CRect* self)
	{
		return (CPoint*)self;
	}

	/// <summary>
	/// Leaves the size uninitialized; the caller must fill both fields before reading them. The
	/// parameterless ConstructPoint and ConstructRect behave the same way.
	/// </summary>
	internal unsafe static CSize* ConstructSize(CSize* self)
	{
		return self;
	}

	internal unsafe static CPoint* ConstructPoint(CPoint* self)
	{
		return self;
	}

	internal unsafe static CRect* ConstructRect(CRect* self, tagRECT* srcRect)
	{
		CopyRect((tagRECT*)self, srcRect);
		return self;
	}

	/// <summary>
	/// The GCHandle at offset 4 must already exist, as made by ConstructCreationInfo, because only
	/// its target is replaced; the kind is written at offset 0.
	/// </summary>
	internal unsafe static void SetCreationInfo(Microsoft.VisualC.MFC.CControlCreationInfoEx* self, object p, CControlCreationInfo.HandleKind kind)
	{
		GCHandle gCHandle = (GCHandle)(IntPtr)(*(int*)((nint)self + 4));
		gCHandle.Target = p;
		*(int*)self = (int)kind;
	}

	/// <summary>
	/// Frees the handle and zeroes its slot, so a SetCreationInfo after this would read a handle
	/// value of 0.
	/// </summary>
	internal unsafe static void FreeCreationInfo(Microsoft.VisualC.MFC.CControlCreationInfoEx* self)
	{
		GCHandle gCHandle = (GCHandle)(IntPtr)(*(int*)((nint)self + 4));
		gCHandle.Free();
		*(int*)((nint)self + 4) = 0;
	}

	/// <summary>
	/// The base constructor runs first and the empty handle is stored at offset 4 afterwards;
	/// SetCreationInfo and FreeCreationInfo rely on that handle being present.
	/// </summary>
	internal unsafe static Microsoft.VisualC.MFC.CControlCreationInfoEx* ConstructCreationInfo(Microsoft.VisualC.MFC.CControlCreationInfoEx* self)
	{
		ConstructControlCreationInfo((CControlCreationInfo*)self);
		nint value = (nint)GCHandle.Alloc(null);
		*(int*)((nint)self + 4) = (int)(IntPtr)value;
		return self;
	}

	/// <summary>
	/// The control site pointer of a CWnd is read from offset 80.
	/// </summary>
	internal unsafe static COleControlSite* GetControlSite(CWnd* self)
	{
		return *(COleControlSite**)((nint)self + 80);
	}

	internal unsafe static tagRECT* GetRectPointer(CRect* self)
	{
		return (tagRECT*)self;
	}

	internal unsafe static void GetWindowRectangle(CWnd* self, tagRECT* lpRect)
	{
		GetWindowRect(*(HWND__**)((nint)self + 32), lpRect);
	}

	/// <summary>
	/// The site keeps a GCHandle at offset 240 whose target is the events helper; its m_pControl is
	/// the hosted control, and the invalid-argument exception is raised when that control is null.
	/// </summary>
	internal unsafe static Control GetSiteControl(Microsoft.VisualC.MFC.CWinFormsControlSite* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 240));
		GCHandle gCHandle = (GCHandle)value;
		Control pControl = ((Microsoft.VisualC.MFC.CWinFormsEventsHelper)gCHandle.Target).m_pControl;
		IntPtr value2 = new IntPtr(*(int*)((nint)self + 240));
		GCHandle gCHandle2 = (GCHandle)value2;
		if (gCHandle2.Target == null || pControl == null)
		{
			AfxThrowInvalidArgException();
		}
		return pControl;
	}

	internal unsafe static Microsoft.VisualC.MFC.CWinFormsEventsHelper ReadEventsHelper(EventsHelperRoot* self)
	{
		IntPtr value = new IntPtr(*(int*)self);
		GCHandle gCHandle = (GCHandle)value;
		return (Microsoft.VisualC.MFC.CWinFormsEventsHelper)gCHandle.Target;
	}

	/// <summary>
	/// Performs the same read as ReadEventsHelper: the handle is the first field of the root, and
	/// its target is cast to the events helper.
	/// </summary>
	internal unsafe static Microsoft.VisualC.MFC.CWinFormsEventsHelper GetEventsHelper(EventsHelperRoot* self)
	{
		IntPtr value = new IntPtr(*(int*)self);
		GCHandle gCHandle = (GCHandle)value;
		return (Microsoft.VisualC.MFC.CWinFormsEventsHelper)gCHandle.Target;
	}

	internal unsafe static int DispatchMessage(tagMSG* lpMsg)
	{
		return DispatchMessageA(lpMsg);
	}

	/// <summary>
	/// Right minus left; a rect from x = 10 to 110 is 100 wide, and RectHeight does the same with
	/// bottom minus top.
	/// </summary>
	internal unsafe static int RectWidth(CRect* self)
	{
		return *(int*)((nint)self + 8) - *(int*)self;
	}

	internal unsafe static int RectHeight(CRect* self)
	{
		return *(int*)((nint)self + 12) - *(int*)((nint)self + 4);
	}

	internal unsafe static void GetClientRectangle(CWnd* self, tagRECT* lpRect)
	{
		GetClientRect(*(HWND__**)((nint)self + 32), lpRect);
	}

	internal unsafe static CRect* ConstructRect(CRect* self)
	{
		return self;
	}

	internal unsafe static CWnd* GetActiveWnd()
	{
		return FromHandle(GetActiveWindow());
	}

	/// <summary>
	/// A null CWnd gives a null handle instead of a read through a null pointer; otherwise the
	/// handle at offset 32 is returned.
	/// </summary>
	internal unsafe static HWND__* GetSafeHwnd(CWnd* self)
	{
		HWND__* result;
		if (self == null)
		{
			result = null;
		}
		else
		{
			result = *(HWND__**)((nint)self + 32);
		}
		return result;
	}

	internal unsafe static int SendMessage(HWND__* hWnd, uint Msg, uint wParam, int lParam)
	{
		return SendMessageA(hWnd, Msg, wParam, lParam);
	}

	/// <summary>
	/// The view's document pointer is read from offset 84.
	/// </summary>
	internal unsafe static CDocument* GetDocument(CView* self)
	{
		return *(CDocument**)((nint)self + 84);
	}

	/// <summary>
	/// Stores the four edges in left, top, right, bottom order at offsets 0, 4, 8 and 12, the
	/// layout RectWidth, RectHeight and GetRectSize read back.
	/// </summary>
	internal unsafe static CRect* ConstructRect(CRect* self, int l, int t, int r, int b)
	{
		*(int*)self = l;
		*(int*)((nint)self + 4) = t;
		*(int*)((nint)self + 8) = r;
		*(int*)((nint)self + 12) = b;
		return self;
	}

	/// <summary>
	/// Exchanges no data; a window using it moves nothing between controls and members.
	/// </summary>
	internal unsafe static void EmptyDataExchange(CWnd* self, CDataExchange* pDX)
	{
	}

	/// <summary>
	/// Same two-step chain as the other entry accessors: the native entry's companion at offset 4,
	/// then that companion's GCHandle at offset 4.
	/// </summary>
	internal unsafe static SheetEntry GetSheetEntry(CManagedSheetEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (SheetEntry)gCHandle.Target;
	}

	internal unsafe static CManagedSheetEntry* GetManagedSheetEntry(CSheetEntry* self)
	{
		return *(CManagedSheetEntry**)((nint)self + 4);
	}

	internal unsafe static TableCellEntry GetTableCellEntry(CManagedTableCellEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (TableCellEntry)gCHandle.Target;
	}

	internal unsafe static CManagedTableCellEntry* GetManagedTableCellEntry(CTableCellEntry* self)
	{
		return *(CManagedTableCellEntry**)((nint)self + 4);
	}

	/// <summary>
	/// Destructs the view cell entry and releases its memory only when bit 0 of l is set, as
	/// DeleteSectionCellEntry does.
	/// </summary>
	internal unsafe static void* DeleteViewCellEntry(CViewCellEntry* self, uint l)
	{
		DestructViewCellEntry(self);
		if ((l & 1) != 0)
		{
			delete(self);
		}
		return self;
	}

	internal unsafe static ViewCellEntry GetViewCellEntry(CManagedViewCellEntry* self)
	{
		IntPtr value = new IntPtr(*(int*)((nint)self + 4));
		GCHandle gCHandle = (GCHandle)value;
		return (ViewCellEntry)gCHandle.Target;
	}

	internal unsafe static CManagedViewCellEntry* GetManagedViewCellEntry(CViewCellEntry* self)
	{
		return *(CManagedViewCellEntry**)((nint)self + 4);
	}
}
