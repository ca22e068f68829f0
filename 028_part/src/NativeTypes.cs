// Stand-in for what the bar-bending view's managed half uses of the CAD host: its native view,
// document and NOI wrapper classes, the bending-shape objects (CBewFormPol*), the NOI objects and
// their reference-counted pointers, MFC, ATL and its Windows Forms bridge, the C++ and boost
// libraries and the delegate maps (the short names are the host's own). The host is not rebuilt:
// each native type is an opaque struct, only ever handled through a pointer the host hands in; its
// functions are externs whose native bodies lie in the host's own image (signatures from the call
// sites).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NP_FFBew2000;

internal unsafe struct CWnd { }
internal unsafe struct CView { }
internal unsafe struct CDocument { }
internal unsafe struct CObject { }
internal unsafe struct CObArray { }
internal unsafe struct CDC { }
internal unsafe struct CRgn { }
internal unsafe struct CGdiObject { }
internal unsafe struct CArchive { }
internal unsafe struct CDumpContext { }
internal unsafe struct CDataExchange { }
internal unsafe struct CRuntimeClass { }
internal unsafe struct AFX_MSGMAP { }
internal unsafe struct COleControlSite { }
internal unsafe struct tagRECT { }
internal unsafe struct HRGN__ { }
internal unsafe struct CNP_FFBew2000_Doc { }
internal unsafe struct CNP_FFBew2000_NOI_Wrapper { }
internal unsafe struct CBewFormPol { }
internal unsafe struct CBewFormPolDat { }
internal unsafe struct CStdLine2DArray { }
internal unsafe struct INOI_Pool { }
internal unsafe struct CNOI_BaseRefCount { }
internal unsafe struct CNOI_DBObject { }
internal unsafe struct CNOI_ENG_View { }
internal unsafe struct CNOI_ENG_BarsDefinitionNormalStyle { }
internal unsafe struct CNOI_BasisAssocViewRepresentation { }
internal unsafe struct CNOI_GeoMatrix_4x4
{
	internal enum NOI_DATUM_PLANE { XY, XZ, YX, YZ, ZX, ZY, NOI_PLANE_TOP, NOI_PLANE_BOTTOM, NOI_PLANE_NORTH, NOI_PLANE_SOUTH, NOI_PLANE_EAST, NOI_PLANE_WEST }
}
internal enum EnumActivityType { }
internal enum HookAngleTyp { Std90, Std135 }
internal enum ESchenkelTyp { ESCHENKEL_KEIN, ESCHENKEL_RECHTS, ESCHENKEL_LINKS, ESCHENKELECKE_RECHTS, ESCHENKELECKE_LINKS }
internal enum EEckTyp { EECKTYP_NORMAL, EECKTYP_KONTUREN }
// The host's short-named helpers: GCHandle slots, reference-counted pointers and vectors.
internal unsafe struct BarsDefinitionNormalStylePtr { }
internal unsafe struct jz { }
internal unsafe struct DelegateHandle { }
internal unsafe struct DBObjectPtr { }
internal unsafe struct lu { }
internal unsafe struct lv { }
internal unsafe struct EngViewPtr { }
internal unsafe struct AssocViewRepresentationPtr { }
internal unsafe struct EventsHelperHandle { }
internal unsafe struct TypeHandle { }
internal unsafe struct PoolPtr { }
internal unsafe struct ViewProxyHandle { }
internal unsafe struct FFBew2000ViewProxyHandle { }
internal unsafe struct nz { }
internal unsafe struct oa { }

/// <summary>The palette view: the host's delegate proxy forwards the palette's events to it.</summary>
internal unsafe struct CNP__View
{
	internal sealed class delegate_proxy_type
	{
		private CNP__View* m_p_native_target;
		public delegate_proxy_type(CNP__View* pNativeTarget) { m_p_native_target = pNativeTarget; }
		public void OnBaseViewEvent(object sender, EventArgs e) { GlobalFunctions.OnBaseViewEvent(m_p_native_target, sender, e); }
	}
}

/// <summary>The bar-bending view: its proxy forwards the palette's events to the view's members.</summary>
internal unsafe struct CNP_FFBew2000_View
{
	internal sealed class delegate_proxy_type
	{
		private CNP_FFBew2000_View* m_p_native_target;
		public delegate_proxy_type(CNP_FFBew2000_View* pNativeTarget) { m_p_native_target = pNativeTarget; }
		public void ChangeValueInPG(object sender, ChangeValueInPGEventArgs e) { Module1.CNP_FFBew2000_View_ChangeValueInPG(m_p_native_target, sender, e); }
		public void InfoIfMarkNumberExist_DlgData(object sender, InfoIfMarkNumberExist_DlgData_EventArgs e) { Module1.CNP_FFBew2000_View_InfoIfMarkNumberExist_DlgData(m_p_native_target, sender, e); }
		public void InitializeAufbiegungDlg(object sender, InitializeForSchenkel_EventArgs e) { Module1.CNP_FFBew2000_View_InitializeAufbiegungDlg(m_p_native_target, sender, e); }
		public void AufbiegungDlgBerueksichtigen(object sender, AufbiegungDlgForSchenkel_EventArgs e) { Module1.CNP_FFBew2000_View_AufbiegungDlgBerueksichtigen(m_p_native_target, sender, e); }
		public void UpdateNOIObject_DlgData(object sender, EventArgs e) { Module1.CNP_FFBew2000_View_UpdateNOIObject_DlgData(m_p_native_target, sender, e); }
		public void SetBendingformToInputFunktion(object sender, EventArgs e) { Module1.CNP_FFBew2000_View_SetBendingformToInputFunktion(m_p_native_target, sender, e); }
		public void InfoAboutModificationsTyp_DlgData(object sender, InfoAboutModificationsTyp_DlgData_EventArgs e) { GlobalFunctions.OnInfoAboutModificationsTyp(m_p_native_target, sender, e); }
		public void UpdateAllActiveElementInGraphic_DlgData(object sender, EventArgs e) { GlobalFunctions.OnUpdateAllActiveElementInGraphic(m_p_native_target, sender, e); }
		public void OnMainSelectionChanged(object sender, EventArgs e) { GlobalFunctions.OnSelectionChanged(m_p_native_target, sender, e); }
		public void OnOptionenButtonPush(object sender, EventArgs e) { Module1.CNP_FFBew2000_View_OnOptionenButtonPush(m_p_native_target, sender, e); }
	}
}

internal partial class Module1
{
	// The host's native functions that Module1 and GlobalFunctions call: MFC, the C++ runtime,
	// the bending objects, the views' native members.
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void AfxThrowInvalidArgException();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void* @new(uint size);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void _invalid_parameter_noinfo();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe ATL.IAtlStringMgr* AfxGetStringManager();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int EnableWindow(int hWnd, int bEnable);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int RedrawWindow(int hWnd, tagRECT* lprcUpdate, HRGN__* hrgnUpdate, uint flags);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void ___CxxCallUnwindDelDtor(delegate*<void*, void> pDtor, void* pObject);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void delete(void* p);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void std_exception_Destruct(std.exception* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void eqg(CWnd* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void eqj(COleControlSite* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void eqk(Microsoft.VisualC.MFC.CWinFormsControlSite* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CRuntimeClass* CNP__View_GetThisClass();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int CString_Compare(ATL.CStringT* str1, sbyte* psz2);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_BaseRefCount_AddRef(CNOI_BaseRefCount* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_BaseRefCount_Release(uint self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CObArray_SetAtGrow(CObArray* self, int nIndex, CObject* newElement);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CObArray_SetSize(CObArray* self, int nNewSize, int nGrowBy);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe HookAngleTyp CBewFormPolDat_GetStartHookAngleTyp(CBewFormPolDat* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe HookAngleTyp CBewFormPolDat_GetEndHookAngleTyp(CBewFormPolDat* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int eqp(int handle);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void SetAufbiegung(int handle, int index, double laenge);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void SetKroepfung(int handle, int index, double laenge, double kroepfungLaenge, double hoehe);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void fio(CNP_FFBew2000_NOI_Wrapper* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void fip(CNP_FFBew2000_NOI_Wrapper* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(CNP_FFBew2000_NOI_Wrapper* self, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE plane);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe AFX_MSGMAP* CNP__View_GetThisMessageMap();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNP__View* CNP__View_CNP__View(CNP__View* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void egk(CNP__View* self, CDocument* pDoc);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNP_FFBew2000_View* CNP_FFBew2000_View_CNP_FFBew2000_View(CNP_FFBew2000_View* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void cng(CNP_FFBew2000_View* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void cmp(CNP_FFBew2000_View* self, int mode);

	/// <summary>The control of a control site: GlobalFunctions holds this member under its readable name.</summary>
	internal static unsafe System.Windows.Forms.Control CWinFormsControlSite_GetControl(Microsoft.VisualC.MFC.CWinFormsControlSite* site)
	{
		return GlobalFunctions.GetControl(site);
	}
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_FFBew2000_View_ChangeValueInPG(CNP_FFBew2000_View* self, object sender, ChangeValueInPGEventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_FFBew2000_View_InfoIfMarkNumberExist_DlgData(CNP_FFBew2000_View* self, object sender, InfoIfMarkNumberExist_DlgData_EventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_FFBew2000_View_InitializeAufbiegungDlg(CNP_FFBew2000_View* self, object sender, InitializeForSchenkel_EventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_FFBew2000_View_UpdateNOIObject_DlgData(CNP_FFBew2000_View* self, object sender, EventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_FFBew2000_View_SetBendingformToInputFunktion(CNP_FFBew2000_View* self, object sender, EventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_FFBew2000_View_OnOptionenButtonPush(CNP_FFBew2000_View* self, object sender, EventArgs e);
}

namespace std
{
	internal unsafe struct exception { }
	internal unsafe struct DBObjectPtrVector { }
}

namespace boost
{
	internal unsafe struct bad_weak_ptr { }
}

namespace ATL
{
	internal unsafe struct CStringT { }
	internal unsafe struct IAtlStringMgr { }
}

namespace msclr.delegate_map.@internal
{
	internal unsafe struct DelegateProxyFactory_PaletteView { }
	internal unsafe struct DelegateProxyFactory_FFBew2000View { }
}

namespace Microsoft.VisualC.MFC
{
	internal unsafe struct CWinFormsControlSite { }
	internal unsafe struct CWinFormsView { }
	internal unsafe struct jz { }
	/// <summary>The host's events helper: the GCHandle in a control site points at it.</summary>
	internal sealed class CWinFormsEventsHelper
	{
		public System.Windows.Forms.Control m_pControl;
	}
}
