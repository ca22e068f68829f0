// Stand-in for what the precast-component reinforcement view's managed half uses of the CAD host:
// its native view and document classes, the reinforcement input objects (CBew*, CStd*), the NOI
// objects and their reference-counted pointers, MFC, ATL and its Windows Forms bridge, the C++ and
// boost libraries and the delegate maps. The host is not
// rebuilt: each native type is an opaque struct, only ever handled through a pointer the host hands
// in; its functions are externs whose native bodies lie in the host's own image (signatures from
// the call sites).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal unsafe struct CWnd { }
internal unsafe struct CView { }
internal unsafe struct CDocument { }
internal unsafe struct CWinThread { }
internal unsafe struct CObject { }
internal unsafe struct CDC { }
internal unsafe struct CArchive { }
internal unsafe struct CDblArray { }
internal unsafe struct CRuntimeClass { }
internal unsafe struct AFX_MSGMAP { }
internal unsafe struct CCreateContext { }
internal unsafe struct COleControlSite { }
internal unsafe struct tagRECT { }
internal unsafe struct HWND__ { }
internal unsafe struct HKEY__ { }
internal unsafe struct CPalette_WinFormsView { }
internal unsafe struct CNP_FFBauteil_Doc { }
internal enum NP_FFBauteil_Doc_InputActual { }
internal enum NP_FFBauteil_Doc_DefinitionTyp { }
internal unsafe struct CNOI_BaseRefCount { }
internal unsafe struct CNOI_GeoMatrix_4x4 { }
internal unsafe struct CNOI_ENG_FFUnit { }
internal unsafe struct CBewObjekte { }
internal unsafe struct CBewEingVor { }
internal unsafe struct CBewStdWerte { }
internal unsafe struct CBewBautExp { }
internal unsafe struct CBewBautObjekt { }
internal unsafe struct CBewBautZKooEing { }
internal unsafe struct CBewBaseExpansion { }
internal unsafe struct CBew3DSchPkt { }
internal unsafe struct IBewBautDlgFunctions { }
internal unsafe struct CSelEleImAus { }
internal unsafe struct CStdLine3D { }
internal unsafe struct CStdGeoEleLinie { }
// The host's helpers: GCHandle slots, reference-counted pointers, arrays and vectors.
internal unsafe struct CWinFormsPaletteControl { }
internal unsafe struct DelegateHandle { }
internal unsafe struct StdString { }
internal unsafe struct PointerVector { }
internal unsafe struct CStdLine3DArray { }
internal unsafe struct GeoMatrixPtr { }
internal unsafe struct EventsHelperHandle { }
internal unsafe struct TypeHandle { }
internal unsafe struct VectorItem { }
internal unsafe struct FFUnitPtr { }
internal unsafe struct ViewProxyHandle { }
internal unsafe struct FFBauteilViewProxyHandle { }
internal unsafe struct DoubleArray { }
internal unsafe struct CBewBaseExpansionArray { }
internal unsafe struct CStdGeoEleLinieArray { }

/// <summary>The palette view: the host's delegate proxy forwards the palette's events to it.</summary>
internal unsafe struct CNP__View
{
	internal sealed class delegate_proxy_type
	{
		private CNP__View* m_p_native_target;
		public delegate_proxy_type(CNP__View* pNativeTarget) { m_p_native_target = pNativeTarget; }
		public void OnPaletteStartStop(object sender, EventArgs e) { Project.Module1.CNP__View_OnPaletteStartStop(m_p_native_target, sender, e); }
	}
}

/// <summary>The precast-component view: its proxy forwards the palette's events.</summary>
internal unsafe struct CNP_FFBauteil_View
{
	internal sealed class delegate_proxy_type
	{
		private CNP_FFBauteil_View* m_p_native_target;
		public delegate_proxy_type(CNP_FFBauteil_View* pNativeTarget) { m_p_native_target = pNativeTarget; }
		public void InitAllActiveValueInGraphic(object sender, EventArgs e) { Project.Module1.CNP_FFBauteil_View_InitAllActiveValueInGraphic(m_p_native_target, sender, e); }
		public void UpdateReinf3DPlacement_DlgData(object sender, Dormebex.Delegates.UpdateReinf3DPlacement_DlgData_EventArgs e) { Project.Module1.CNP_FFBauteil_View_UpdateReinf3DPlacement_DlgData(m_p_native_target, sender, e); }
	}
}

namespace Project
{
	internal partial class Module1
	{
		// The host's native functions and globals that Module1 calls: MFC, ATL, the C++ runtime,
		// the views' native members.
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void AfxThrowInvalidArgException();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void* @new(uint size);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern void _invalid_parameter_noinfo();
		// The host's palette-view class of this module.
		internal static unsafe CPalette_WinFormsView* bwu;
		internal delegate void _CPVFV();
		internal unsafe delegate void _DelDtor(void* p);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void AfxThrowArchiveException(int cause, int lpszArchiveName);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe int EnableWindow(int hWnd, int bEnable);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe uint ResumeThread(int hThread);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe int _atexit_m(_CPVFV func);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void ___CxxCallUnwindDelDtor(_DelDtor pDtor, void* pObject);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void operator_delete(void* p);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void cfy();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void operator_delete_array(uint p);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CWnd_OnWndMsg(CWnd* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void ear(COleControlSite* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void eci(Microsoft.VisualC.MFC.CWinFormsControlSite* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe CRuntimeClass* CNP__View_GetThisClass();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe int CWinFormsView_Create(Microsoft.VisualC.MFC.CWinFormsView* self, sbyte* lpszClassName, sbyte* lpszWindowName, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, uint nID, CCreateContext* pContext);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void exception_Destruct(std.exception* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe sbyte* string_c_str(StdString* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CNOI_BaseRefCount_AddRef(CNOI_BaseRefCount* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CNOI_BaseRefCount_Release(uint self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CArchive_Write(CArchive* ar, void* lpBuf, uint nMax);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe uint CArchive_Read(CArchive* ar, void* lpBuf, uint nMax);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe uint CArchive_ReadCount(CArchive* ar);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CArchive_WriteCount(CArchive* ar, uint dwCount);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CArray_SetSize(CStdLine3DArray* self, int nNewSize, int nGrowBy);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CArray_SetSize(CStdGeoEleLinieArray* self, int nNewSize, int nGrowBy);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CStdLine3D_Assign(CStdLine3D* self, CStdLine3D* other);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe AFX_MSGMAP* CNP__View_GetThisMessageMap();
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe CNP__View* CNP__View_CNP__View(CNP__View* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void CNP__View_NotifyPaletteStartStop(CNP__View* self, int pDoc);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe CNP_FFBauteil_View* CNP_FFBauteil_View_CNP_FFBauteil_View(CNP_FFBauteil_View* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void cjo(CNP_FFBauteil_View* self, int code);
	}
}

namespace std
{
	internal unsafe struct exception { }
	internal unsafe struct logic_error { }
	internal unsafe struct runtime_error { }
}

namespace boost
{
	internal unsafe struct bad_weak_ptr { }
}

namespace ATL
{
	internal unsafe struct CHandle { }
	internal unsafe struct CRegKey { }
	internal unsafe struct CAtlReleaseManagedClassFactories { }
}

namespace msclr
{
	// Module1 names the delegate maps as delegate_map.@internal.* under `using msclr;`, which
	// imports types only: the two levels are classes here.
	internal static class delegate_map
	{
		internal static class @internal
		{
			internal unsafe struct DelegateProxyFactory_PaletteView { }
			internal unsafe struct DelegateProxyFactory_FFBauteilView { }
		}
	}
}

namespace Microsoft.VisualC.MFC
{
	internal unsafe struct CWinFormsControlSite { }
	internal unsafe struct CWinFormsView { }
	/// <summary>The host's events helper: the GCHandle in a control site points at it.</summary>
	internal sealed class CWinFormsEventsHelper
	{
		public System.Windows.Forms.Control m_pControl;
	}
}
