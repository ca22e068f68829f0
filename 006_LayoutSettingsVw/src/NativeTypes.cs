// Stand-in for what the layout-settings view's managed half uses of the CAD host: its native
// settings-editor view and the C*Entry classes it wraps, MFC and ATL with their Windows Forms
// bridge, the C++ runtime's module start-up and the Windows API. The host is not rebuilt: each
// native type is an opaque struct, only ever handled through a pointer the host hands in; its
// functions are externs whose native bodies lie in the host's own image (signatures from the call
// sites).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

// MFC
internal unsafe struct CObject { }
internal unsafe struct CCmdTarget { }
internal unsafe struct CWnd { }
internal unsafe struct CView { }
internal unsafe struct CScrollView { }
internal unsafe struct CFormView { }
internal unsafe struct CPreviewView { }
internal unsafe struct CFrameWnd { }
internal unsafe struct CScrollBar { }
internal unsafe struct CDocument { }
internal unsafe struct CWinThread { }
internal unsafe struct CDynLinkLibrary { }
internal unsafe struct CString { }
internal unsafe struct CSimpleString { }
internal unsafe struct CArchive { }
internal unsafe struct CDumpContext { }
internal unsafe struct CRuntimeClass { }
internal unsafe struct CDataExchange { }
internal unsafe struct CCreateContext { }
internal unsafe struct CPrintInfo { }
internal unsafe struct CDC { }
internal unsafe struct CGdiObject { }
internal unsafe struct CBitmap { }
internal unsafe struct CRect { }
internal unsafe struct CSize { }
internal unsafe struct CPoint { }
internal unsafe struct CPtrList { }
internal unsafe struct CPtrArray { }
internal unsafe struct CFileTimeSpan { }
internal unsafe struct CTypeLibCache { }
internal unsafe struct COleDataObject { }
internal unsafe struct COleControlSite { }
internal unsafe struct COleControlSiteOrWnd { }
internal unsafe struct COleControlContainer { }
internal unsafe struct CDllIsolationWrapperBase { }
internal unsafe struct CComCtlWrapper
{
	internal unsafe struct CreateMappedBitmap_Type { }
}
internal unsafe struct CControlCreationInfo
{
	internal enum HandleKind { }
}
internal unsafe struct AFX_MSGMAP { }
internal unsafe struct AFX_CMDHANDLERINFO { }
internal unsafe struct AFX_OLECMDMAP { }
internal unsafe struct AFX_MODULE_STATE { }
internal unsafe struct AFX_INTERFACEMAP { }
internal unsafe struct AFX_EVENTSINKMAP { }
internal unsafe struct AFX_DISPMAP { }
internal unsafe struct AFX_CONNECTIONMAP { }
internal unsafe struct AFX_EXTENSION_MODULE { }
internal unsafe struct _AFX_OCC_DIALOG_INFO { }
internal unsafe struct __POSITION { }
internal enum eActCtxResult { }

// Windows and COM
internal unsafe struct HWND__ { }
internal unsafe struct HINSTANCE__ { }
internal unsafe struct HMENU__ { }
internal unsafe struct HBITMAP__ { }
internal unsafe struct tagRECT { }
internal unsafe struct tagSIZE { }
internal unsafe struct tagPOINT { }
internal unsafe struct tagMSG { }
internal unsafe struct tagCREATESTRUCTA { }
internal unsafe struct tagTOOLINFOA { }
internal unsafe struct tagVARIANT { }
internal unsafe struct _GUID { }
internal unsafe struct _EXCEPTION_POINTERS { }
internal unsafe struct IUnknown { }
internal unsafe struct IDispatch { }
internal unsafe struct ITypeLib { }
internal unsafe struct IConnectionPoint { }
internal unsafe struct IAccessibleProxy { }

// The host: its bitmaps, its text utility, the settings-editor view and the layout entries.
internal unsafe struct NA_BitmapContainer { }
internal enum NA_BitmapSize { Small }
internal unsafe struct NmLgTextUtility { }
internal unsafe struct CSettingsEditorView { }
internal unsafe struct CFileEntryItem { }
internal unsafe struct CFileEntryContainer { }
internal unsafe struct CFileEntryContainerInfo { }
internal unsafe struct CAnchorEntry { }
internal unsafe struct CCaptionCellEntry { }
internal unsafe struct CIdEntry { }
internal unsafe struct CLayoutEntry { }
internal unsafe struct CLocatedCellEntry { }
internal unsafe struct CSectionCellEntry { }
internal unsafe struct CSheetEntry { }
internal unsafe struct CTableCellEntry { }
internal unsafe struct CViewCellEntry { }
internal unsafe struct CManagedAnchorEntry { }
internal unsafe struct CManagedCaptionCellEntry { }
internal unsafe struct CIdEntryEntry { }
internal unsafe struct CManagedLayoutEntry { }
internal unsafe struct CManagedLocatedCellEntry { }
internal unsafe struct CManagedSectionCellEntry { }
internal unsafe struct CManagedSheetEntry { }
internal unsafe struct CManagedTableCellEntry { }
internal unsafe struct CManagedViewCellEntry { }
// GCHandle slots (one 32-bit word each).
internal unsafe struct ObjectRoot { }
internal unsafe struct StringRoot { }
internal unsafe struct EventsHelperRoot { }
internal unsafe struct LayoutSettingsObjectRoot { }

// The C++ runtime's module start-up.
internal unsafe struct _serChunk { }
internal enum __enative_startup_state { __uninitialized }

namespace CrtImplementationDetails
{
	internal struct Progress
	{
		internal enum State { Uninitialized }
	}
	internal unsafe struct LanguageSupport { }
	internal sealed class ThisModule { }
}

namespace ATL
{
	internal unsafe struct CComBSTR { }
	internal unsafe struct CComVariant { }
	internal unsafe struct CW2AEX { }
	internal unsafe struct CTempBuffer { }
	internal unsafe struct IAtlStringMgr { }
}

namespace ATL._ATL_SAFE_ALLOCA_IMPL
{
	internal unsafe struct CAtlSafeAllocBuffer
	{
		internal unsafe struct CAtlSafeAllocBufferNode { }
	}
}

namespace std
{
	internal unsafe struct exception { }
}

namespace Microsoft.VisualC.MFC
{
	internal unsafe struct CWinFormsControlSite { }
	internal unsafe struct CWinFormsSettingsEditorControl { }
	internal unsafe struct CControlCreationInfoEx { }
	/// <summary>The host's events helper: the GCHandle in a control site points at it.</summary>
	internal sealed class CWinFormsEventsHelper
	{
		public System.Windows.Forms.Control m_pControl;
	}
}

namespace LayoutSettingsVw
{
	using ATL._ATL_SAFE_ALLOCA_IMPL;
	using CrtImplementationDetails;

	internal unsafe partial class Module1
	{
		// The C++ runtime's native start-up state and the module's own native globals.
		internal static uint __native_dllmain_reason;
		internal static uint __native_vcclrit_reason;
		internal static __enative_startup_state __native_startup_state;
		internal static bool kl;
		internal static bool km;
		internal static bool kn;
		internal static bool kw;
		internal static int ko;
		internal static uint lc;
		internal static delegate*<void>* ld;
		internal static delegate*<void>* le;
		internal static bool mb;
		internal static uint mz;

		// The host's native functions that Module1 calls: the C++ runtime's start-up and exit
		// lists, the settings-editor view's and the entries' native members.
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void ___CxxCallUnwindDelDtor(delegate*<void*, void> pDtor, void* pObject);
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
		internal static extern void InitializeDefaultDomain();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void _Initialize(LanguageSupport* args);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void UninitializeDefaultDomain();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void PrepareDomain();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		[return: MarshalAs(UnmanagedType.U1)]
		internal static extern bool IsDomainReady();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void acd();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void SetRootValue(ObjectRoot* nativeData, object value);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void SetFileEntryContainerSize(CFileEntryContainerInfo* self, int nNewSize, int nGrowBy);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void DestructSectionCellEntry(CSectionCellEntry* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern CSettingsEditorView* ConstructSettingsEditorView(CSettingsEditorView* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern AFX_MSGMAP* GetSettingsEditorViewMessageMap();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern int CreateManagedControl(Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* self, uint dwStyle, int nID, CWnd* pParentWnd);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern int CreateManagedControl(Microsoft.VisualC.MFC.CWinFormsSettingsEditorControl* self, Type type, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, int nID);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void DestructViewCellEntry(CViewCellEntry* self);
	}
}
