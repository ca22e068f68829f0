// Stand-in for what the bar-placement view's managed half uses of the CAD host: its native view and
// document classes, the NOI objects and their reference-counted pointers, MFC and its Windows Forms
// bridge, the C++ library and the delegate maps (the short names are the host's own). The host is
// not rebuilt: each native type is an opaque struct, only ever handled through a pointer the host
// hands in; its functions are externs whose native bodies lie in the host's own image (signatures
// from the call sites).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal unsafe struct CWnd { }
internal unsafe struct CObject { }
internal unsafe struct CDC { }
internal unsafe struct CRuntimeClass { }
internal unsafe struct AFX_MSGMAP { }
internal unsafe struct CSize { }
internal unsafe struct CRect { }
internal unsafe struct HWND__ { }
internal unsafe struct CNP_RVerlegung_Doc { }
internal unsafe struct CNP_RVerlegung_View { }
internal unsafe struct CNOI_Object { }
internal unsafe struct CNOI_RuntimeClass { }
internal unsafe struct CNOI_BaseRefCount { }
internal unsafe struct CNOI_DBObject { }
internal unsafe struct CNOI_Geometry { }
internal unsafe struct CNOI_GeoMatrix_4x4 { }
internal unsafe struct CNOI_ENG_BarsLinearPlacement { }
internal unsafe struct CNOI_ENG_BarsRotationalPlacementStyle { }
internal enum NP_TempPlacementView { }
internal enum NP_PlacementDefinitionTyp { }
internal enum NP_InputPointPosition { }
internal enum NP_Doc_InputActual { }
// The host's helpers: GCHandle slots, reference-counted pointers, pointer vectors.
internal unsafe struct lg { }
internal unsafe struct DelegateHandle { }
internal unsafe struct EventsHelperHandle { }
internal unsafe struct TypeHandle { }
internal unsafe struct DelegateProxyFactory { }
internal unsafe struct DBObjectPtrVector { }
internal unsafe struct DBObjectPtr { }
internal unsafe struct BarsLinearPlacementPtr { }
internal unsafe struct mr { }
internal unsafe struct ms { }
internal unsafe struct pm { }
internal unsafe struct pn { }
internal unsafe struct BarsRotationalPlacementStylePtr { }
internal unsafe struct GeometryPtr { }
internal unsafe struct ps { }
internal unsafe struct GeoMatrixPtr { }
internal unsafe struct pv { }
internal unsafe struct pw { }

/// <summary>The palette view: the host's delegate proxy forwards the palette's events to it.</summary>
internal unsafe struct CNP__View
{
	internal sealed class delegate_proxy_type
	{
		private CNP__View* m_p_native_target;
		public delegate_proxy_type(CNP__View* pNativeTarget) { m_p_native_target = pNativeTarget; }
		public void OnPaletteStartStop(object sender, EventArgs e) { Module1.CNP__View_OnPaletteStartStop(m_p_native_target, sender, e); }
	}
}

internal partial class Module1
{
	// The host's native functions that Module1 calls: MFC, the C++ runtime, the views' native members.
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void AfxThrowInvalidArgException();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void* @new(uint size);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void operator_delete(void* p);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void _invalid_parameter_noinfo();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_BaseRefCount_AddRef(CNOI_BaseRefCount* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_BaseRefCount_Release(uint b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNOI_DBObject* DBObjectPtr_Get(DBObjectPtr* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	internal static extern unsafe bool CNOI_Object_IsKindOf(CNOI_Object* b, CNOI_RuntimeClass* pRuntimeClass);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNOI_RuntimeClass* djt();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNOI_RuntimeClass* dju();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void dks(CWnd* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CRuntimeClass* CNP__View_GetThisClass();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe AFX_MSGMAP* CNP__View_GetThisMessageMap();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNP__View* CNP__View_CNP__View(CNP__View* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP__View_NotifyPaletteStartStop(CNP__View* b, int pDoc);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNP_RVerlegung_View* CNP_RVerlegung_View_CNP_RVerlegung_View(CNP_RVerlegung_View* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void bvh(CNP_RVerlegung_View* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void bvr(CNP_RVerlegung_View* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int bvw(CNP_RVerlegung_View* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe double CNP_RVerlegung_Doc_GetPlacementAngle(CNP_RVerlegung_Doc* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	internal static extern unsafe bool CNP_RVerlegung_Doc_IsModelBewehrenActiv(CNP_RVerlegung_Doc* b);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void bwq(DBObjectPtrVector* b);
}

namespace std
{
	internal unsafe struct _Iterator_base { }
}

namespace msclr.delegate_map.@internal
{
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
