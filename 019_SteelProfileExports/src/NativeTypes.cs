// Stand-in for the native types of the host that Module1's C runtime, MFC and ATL start-up and its
// helpers pass by pointer: MFC and ATL, the C++ runtime's module start-up, the Windows API and the
// host's wall-reinforcement arrays and strings. The host is not rebuilt: each type is an opaque
// struct, only ever handled through a pointer the native side hands in; the module's native globals
// and the native functions it calls without an import (signatures from the call sites) lie in the
// host's own image. The structs the exports copy stand in NativeStructs.cs.
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

// MFC
internal unsafe struct CArchive { }
internal unsafe struct CDumpContext { }
internal unsafe struct CDynLinkLibrary { }
internal unsafe struct CPlex { }
internal unsafe struct AFX_EXTENSION_MODULE { }
internal unsafe struct __POSITION { }

// Windows and COM
internal unsafe struct HINSTANCE__ { }
internal unsafe struct tagVARIANT { }
internal unsafe struct _EXCEPTION_POINTERS { }

// The host: its strings and archive, the wall reinforcement, opening reinforcement and element
// attributes, and the maps and arrays of them (hx, ia, ic, ie).
internal unsafe struct NmBtString { }
internal unsafe struct NmBtArchive { }
internal unsafe struct NmFtWallReinforcement { }
internal unsafe struct NmFtOpeningReinf { }
internal unsafe struct NmFtWallElementAttributes { }
internal unsafe struct hx
{
    internal unsafe struct CAssoc { }
    internal unsafe struct CPair { }
}
internal unsafe struct ia { }
internal unsafe struct ic { }
internal unsafe struct ie { }

// The C++ runtime's module start-up: the GCHandle slot of its message (one 32-bit word).
internal unsafe struct e { }
internal enum __enative_startup_state { _Uninitialized }

namespace b
{
    internal struct Progress
    {
        internal enum State { }
    }
    internal unsafe struct LanguageSupport { }
    internal unsafe struct i { }
    internal sealed class ThisModule { }
}

namespace ATL
{
    internal unsafe struct CComBSTR { }
    internal unsafe struct CComVariant { }
    internal unsafe struct CFileTimeSpan { }
    internal unsafe struct ay { }
    internal unsafe struct bw { }
    internal unsafe struct cd { }
}

namespace ATL._ATL_SAFE_ALLOCA_IMPL
{
    internal unsafe struct bt
    {
        internal unsafe struct CAtlSafeAllocBufferNode { }
    }
}

internal unsafe partial class Module1
{
    // The C++ runtime's native start-up state and the module's own native globals.
    internal static uint __native_dllmain_reason;
    internal static uint __native_vcclrit_reason;
    internal static __enative_startup_state __native_startup_state;
    internal static bool jp;
    internal static bool jq;
    internal static bool jr;
    internal static bool ka;
    internal static bool kx;
    internal static int js;
    internal static uint kg;
    internal static uint ln;
    internal static delegate*<void>* kh;
    internal static delegate*<void>* ki;

    // The host's native functions that Module1 calls: the C++ runtime's start-up and exit lists,
    // the GCHandle slot and the map of the host's strings.
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void _app_exit_callback();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void _exit_callback();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void _atexit_m_appdomain(delegate*<void> func);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern bool HasPerProcess();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern bool HasNative();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void InitializeDefaultAppDomain();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void _Initialize(b.LanguageSupport* p);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void CleanupDefaultDomain();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void PrepareModule();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    [return: MarshalAs(UnmanagedType.U1)]
    internal static extern bool IsModuleReady();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void sg();
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern void SetHandleSlot(b.i* p, object value);
    [MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
    internal static extern NmBtString* GetMapValueSlot(hx* p, int key);
}
