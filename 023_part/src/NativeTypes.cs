// Stand-in for what the circular-area-reinforcement view's managed half uses of the CAD host: its
// native view, document, input and NOI object classes, MFC and its Windows Forms bridge, the C++
// library and the delegate maps. The host is not rebuilt: each native type is an opaque struct,
// only ever handled through a pointer the host hands in; its functions are externs whose native
// bodies lie in the host's own image (signatures from the call sites).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal unsafe struct CWnd { }
internal unsafe struct CView { }
internal unsafe struct CObject { }
internal unsafe struct CObArray { }
internal unsafe struct CDocument { }
internal unsafe struct CDataExchange { }
internal unsafe struct CCreateContext { }
internal unsafe struct CRuntimeClass { }
internal unsafe struct AFX_MSGMAP { }
internal unsafe struct CSize { }
internal unsafe struct CRect { }
internal unsafe struct tagSIZE { }
internal unsafe struct tagRECT { }
internal unsafe struct tagMSG { }
internal unsafe struct HICON__ { }
internal enum PaletteDockType_t { }
internal unsafe struct IQualeTra { }
internal unsafe struct IQualeTraConfiguration { }
internal unsafe struct CPalette_WinFormsView { }
internal unsafe struct CPalette_CircAreaReinf { }
internal unsafe struct CNP_NoiObjectCreator { }
internal unsafe struct CNP_NoiObjectCreationWrapper { }
internal unsafe struct CNPCAR_Doc { }
internal unsafe struct CNPCAR_InputBase { }
internal unsafe struct CNPCAR_ControlInput
{
	internal unsafe struct classMODE_CONTOURINPUT { }
	internal unsafe struct classMODE_AXISINPUT { }
	internal unsafe struct classMODE_PREVIEW { }
}
internal unsafe struct CBaseEnum { }
internal unsafe struct CNOI_RuntimeClass { }
internal unsafe struct CNOI_BaseRefCount { }
internal unsafe struct CNOI_ENG_View { }
internal unsafe struct CNOI_BasisAssocView { }
internal unsafe struct CNOI_BasisPolyhedron3D { }
internal unsafe struct CNOI_GeoMatrix_4x4 { }
internal unsafe struct CNOI_GeoLine2D { }
internal unsafe struct CNOI_ENG_CircularAreaReinf { }
internal unsafe struct CNOI_ENG_CircularAreaReinfStyle { }
internal unsafe struct CNOI_ENG_BarsTangentialPlacement { }
// Reference-counted pointers to NOI objects and GCHandle slots (one 32-bit word each).
internal unsafe struct ElementPtr { }
internal unsafe struct ObjectPtr { }
internal unsafe struct ModeRefPtr { }
internal unsafe struct EngViewPtr { }
internal unsafe struct AssocViewPtr { }
internal unsafe struct PolyhedronPtr { }
internal unsafe struct GeoMatrixPtr { }
internal unsafe struct GeoLine2DPtr { }
internal unsafe struct CircularAreaReinfPtr { }
internal unsafe struct CircularAreaReinfStylePtr { }
internal unsafe struct BarsTangentialPlacementPtr { }
internal unsafe struct VectorItem { }
internal unsafe struct RefCountItem { }
internal unsafe struct TypeHandle { }
internal unsafe struct DelegateHandle { }
internal unsafe struct EventsHelperHandle { }
internal unsafe struct ViewProxyHandle { }
internal unsafe struct CarViewProxyHandle { }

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

/// <summary>The circular-area-reinforcement view: its proxy forwards the palette's events.</summary>
internal unsafe struct CNPCAR_View
{
	internal sealed class delegate_proxy_type
	{
		private CNPCAR_View* m_p_native_target;
		public delegate_proxy_type(CNPCAR_View* pNativeTarget) { m_p_native_target = pNativeTarget; }
		public void DLG_ValueChanged(object sender, Dormebex.CircAreaReinf.ValueChangedEventArgs e) { Module1.CNPCAR_View_DLG_ValueChanged(m_p_native_target, sender, e); }
		public void GetStartMarkNumber(object sender, EventArgs e) { Module1.CNPCAR_View_GetStartMarkNumber(m_p_native_target, sender, e); }
		public void UpdateAllActiveElementInGraphic_DlgData(object sender, EventArgs e) { Module1.CNPCAR_View_UpdateAllActiveElementInGraphic_DlgData(m_p_native_target, sender, e); }
		public void OnInitialUpdate(object sender, EventArgs e) { Module1.CNPCAR_View_OnInitialUpdate(m_p_native_target, sender, e); }
	}
}

internal partial class Module1
{
	// The host's native functions that Module1 calls: MFC, the C++ runtime, the views' native members.
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void AfxThrowInvalidArgException();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void* operator_new(uint size);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void operator_delete(void* p);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void ___CxxCallUnwindDelDtor(delegate*<void*, void> pDtor, void* pObject);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void _invalid_parameter_noinfo();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern int EnableWindow(int hWnd, int bEnable);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int DispatchMessageA(tagMSG* lpMsg);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CWnd_OnWndMsg(CWnd* this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void my_CObArray_SetSize(CObArray* this_, int nNewSize, int nGrowBy);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void my_CObArray_SetAtGrow(CObArray* this_, int nIndex, CObject* newElement);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_BaseRefCount_AddRef(CNOI_BaseRefCount* this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void CNOI_BaseRefCount_Release(uint this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNOI_RuntimeClass* CNOI_ENG_CircularAreaReinfStyle_GetRuntimeClass();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNOI_RuntimeClass* CNOI_ENG_SpiralStyle_GetRuntimeClass();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CBaseEnum___delete_code_helper_dtor(CBaseEnum* this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe RefCountItem* RefPtrAllocator_Allocate(std.RefPtrAllocator* this_, uint _Count);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void RefPtrVector_ThrowLengthError();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void PointerVector_Tidy(std.PointerVector* this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNP__View* CNP__View_CNP__View(CNP__View* this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CRuntimeClass* CNP__View_GetThisClass();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe AFX_MSGMAP* CNP__View_GetThisMessageMap();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP__View_Update(CNP__View* this_, [MarshalAs(UnmanagedType.U1)] bool bSave);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP__View_NotifyPaletteStartStop(CNP__View* this_, int pDoc);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int CPalette_CircAreaReinf_Create(Microsoft.VisualC.MFC.CWinFormsView* this_, sbyte* lpszClassName, sbyte* lpszWindowName, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, uint nID, CCreateContext* pContext);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe CNPCAR_View* CNPCAR_View_CNPCAR_View(CNPCAR_View* this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNPCAR_View_DLG_ValueChanged(CNPCAR_View* this_, object sender, Dormebex.CircAreaReinf.ValueChangedEventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNPCAR_View_GetStartMarkNumber(CNPCAR_View* this_, object sender, EventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNPCAR_View_UpdateAllActiveElementInGraphic_DlgData(CNPCAR_View* this_, object sender, EventArgs e);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_NoiObjectCreationWrapper_CreateCAR(CNP_NoiObjectCreationWrapper* this_);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNP_NoiObjectCreationWrapper_CreateSpiral(CNP_NoiObjectCreationWrapper* this_);
}

namespace std
{
	internal unsafe struct ContainerProxy { }
	internal unsafe struct PointerVector { }
	internal unsafe struct RefPtrAllocator { }
	internal unsafe struct RefPtrVector { }
}

namespace msclr.delegate_map.@internal
{
	internal unsafe struct DelegateProxyFactory_CarView { }
	internal unsafe struct DelegateProxyFactory_PaletteView { }
}

namespace Microsoft.VisualC.MFC
{
	internal unsafe struct CWinFormsControlSite { }
	internal unsafe struct CWinFormsPaletteControl { }
	internal unsafe struct CWinFormsView { }
	/// <summary>The host's events helper: the GCHandle in a control site points at it.</summary>
	internal sealed class CWinFormsEventsHelper
	{
		public System.Windows.Forms.Control m_pControl;
	}
}
