// Stand-in for what the FEM-slab view's managed half uses of the CAD host: its native view,
// document and input classes, the NOI objects, MFC and its Windows Forms bridge, COM's _bstr_t and
// _variant_t and the C++ library (the short names are the host's own). The host is not rebuilt:
// each native type is an opaque struct, only ever handled through a pointer the host hands in (the
// view and its palette show the fields the bridges and View.cs read); its functions are externs whose native bodies lie
// in the host's own image (signatures from the call sites).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal unsafe struct CWnd { }
internal unsafe struct CDocument { }
internal unsafe struct tagVARIANT { }
internal unsafe struct CNOI_UUID { }
internal unsafe struct CNOI_Object { }
internal unsafe struct CNOI_DBObject { }
internal unsafe struct CNOI_RuntimeClass { }
internal unsafe struct CNOI_BaseRefCount { }
internal unsafe struct PROPERTYPALETTE_POINT_HIGHLIGHT { }
internal unsafe struct CBaseEnum { }
internal unsafe struct CBaseInputMode
{
	internal enum eInputMode { }
}
internal enum NA_FP_InputFunction { NA_FP_INPUT_AUSSPARUNG, NA_FP_INPUT_BETTUNGSB }
/// <summary>The FEM-slab view: the palette bridges read its control site.</summary>
internal unsafe struct MivoZo_View
{
	internal Microsoft.VisualC.MFC.CWinFormsControlSite* groundPlate;
	internal CPalette* pal0;
	internal int m_bNeu;
}
/// <summary>The host's palette: its item lists, one a kind of item.</summary>
internal unsafe struct CPalette
{
	internal PaletteItemList_Type* ItemLists;
}
/// <summary>A list of the host's item references (a C++ vector: its elements and their count).</summary>
internal unsafe struct PaletteItemList_Type
{
	internal void** m_items;
	internal uint Count;
	internal void* get_at(uint i) { return m_items[i]; }
	internal void* this[uint i] { get { return m_items[i]; } }
}
/// <summary>The host's function messages that the view sends.</summary>
internal enum eFunctionMessage { ResetAllSettingsToDefault }
/// <summary>The view's native members that View.cs calls; their bodies lie in the host.</summary>
internal unsafe partial class View
{
	/// <summary>The index of the list of all sub-items in the host's palette (the host's value).</summary>
	internal const int PALETTE_ALLSUBFOR_ITEMS = 0;
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void WerteAusItemNachDlgS(MivoZo_View* view, void* item, int startUC);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void NachEinzelItem(PaletteItemList_Type* list);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void WerteAusItemListeNachDlg(MivoZo_View* view, PaletteItemList_Type* list);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern bool RefIsEqual(void* reference, int other);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void* RefGet(void* reference);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern bool IsKindOf(CNOI_Object* item, CNOI_RuntimeClass* runtimeClass);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern CNOI_RuntimeClass* RequiredItemClass();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern CNOI_RuntimeClass* RequiredItemBaseClass();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern int GetAktivesEvent();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void SetAktivesEvent(int aktivesEvent);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void OnBnZentrierespositionsmarkerItemsbasen(MivoZo_View* view, PaletteItemList_Type* list);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern bool SendFunctionMessage(eFunctionMessage message, int id);
}
internal unsafe struct MivoZo_Doc { }
internal unsafe struct MivoZo_CoordinateInput { }
internal unsafe struct MivoZo_Input_Aussparung { }
internal unsafe struct MivoZo_Input_Bettungsb { }
internal unsafe struct _bstr_t
{
	internal unsafe struct Data_t { }
}
internal unsafe struct _variant_t { }
// The host's short-named helpers: vector iterators, element slots.
internal unsafe struct ref_ptr { }
internal unsafe struct pu { }
internal unsafe struct pv { }
internal unsafe struct uuid_vector_iterator { }
internal unsafe struct uuid_vector { }
internal unsafe struct qq { }
internal unsafe struct uuid_vector_const_iterator { }
internal unsafe struct qu { }
internal unsafe struct uuid_allocator { }
internal unsafe struct rc { }
internal unsafe struct rd { }

internal partial class Module1
{
	// The host's native functions that Module1 calls: the C++ runtime, the views' native members.
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern void _invalid_parameter_noinfo();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void* @new(uint size);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void delete(void* p);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void vector_Xlen();
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe ref_ptr* allocator_allocate(std.ref_ptr_allocator* self, uint _Count);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_BaseRefCount_AddRef(CNOI_BaseRefCount* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_BaseRefCount_Release(uint self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_UUID_dtor(CNOI_UUID* self);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_UUID_ctor(CNOI_UUID* self, CNOI_UUID* other);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CNOI_UUID_assign(CNOI_UUID* self, CNOI_UUID* other);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void CBaseEnum_assign(CBaseEnum* self, CBaseEnum* other);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe int UpdateWindow(int hWnd);
	[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe System.Windows.Forms.Control CWinFormsControlSite_GetControl(Microsoft.VisualC.MFC.CWinFormsControlSite* self);
}

namespace MivoZo
{
	internal static unsafe partial class Module1
	{
		// The C++ runtime's delete, the control of a control site, and the view's native members
		// that enable the material buttons.
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
		internal static extern unsafe void delete(uint p);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe System.Windows.Forms.Control GetControl(Microsoft.VisualC.MFC.CWinFormsControlSite* self);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void EnableButtonsForBeton(MivoZo_View* self, int klasse, int typ);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void EnableButtonsForStahl(MivoZo_View* self, int klasse, int typ);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void EnableButtonsForHolz(MivoZo_View* self, int klasse, int typ);
		[MethodImpl(MethodImplOptions.Unmanaged | MethodImplOptions.PreserveSig), SuppressUnmanagedCodeSecurity]
	internal static extern unsafe void EnableButtonsForMauerwerk(MivoZo_View* self, int value1, int value2, int value3, int value4, int value5, int value6);
	}
}

namespace std
{
	internal unsafe struct _Container_base { }
	internal unsafe struct forward_iterator_tag { }
	internal unsafe struct random_access_iterator_tag { }
	internal unsafe struct _Nonscalar_ptr_iterator_tag { }
	internal unsafe struct _Range_checked_iterator_tag { }
	internal unsafe struct _Undefined_move_tag { }
	internal unsafe struct _Unchanged_checked_iterator_base_type_tag { }
	internal unsafe struct ref_ptr_vector_iterator { }
	internal unsafe struct ref_ptr_vector { }
	internal unsafe struct ref_ptr_allocator { }
	internal unsafe struct ref_ptr_vector_const_iterator { }
	internal unsafe struct lz { }
	internal unsafe struct pw { }
}

namespace Microsoft.VisualC.MFC
{
	internal unsafe struct CWinFormsControlSite { }
	/// <summary>The host's events helper: the GCHandle in a control site points at it.</summary>
	internal sealed class CWinFormsEventsHelper
	{
		public System.Windows.Forms.Control m_pControl;
	}
}
