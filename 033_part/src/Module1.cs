/*
 * Static helpers that work on native objects through raw pointers, reading and writing fields at
 * fixed byte offsets in 4-byte pointer slots, so each offset must match the native layout exactly.
 * Reference-counted pointers are copied, assigned and destroyed through CNOI_BaseRefCount_AddRef
 * and CNOI_BaseRefCount_Release. GC handles, stored as ints, connect native views to managed
 * objects such as the hosted WinForms control, its events helper, type handles and delegate
 * proxies. A placement view finds its document through the pointer at offset 84 and its
 * Palette_UserControl through the control site at offset 172. When dialog values change,
 * OnValueChanged copies a dialog row into document fields through DlgDataToDoc, choosing the path
 * by the definition type at document offset 696.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.VisualC;
using Microsoft.VisualC.MFC;
using msclr;
using msclr.delegate_map.@internal;
using Dormebex.QualeTraDlg;
using Dormebex.QualeTraDlg.RVerlegung_Modif;
using Dormebex.DordaVik.UserControls;
using std;

internal partial class Module1
{
	/// <summary>
	/// Copies a reference-counted pointer. The slot is zeroed, the source object gets one AddRef
	/// and its address is stored, so both pointers share the object with its count raised by one. A
	/// null source leaves the slot at 0 and touches no count.
	/// </summary>
	[SpecialName]
	internal unsafe static BarsLinearPlacementPtr* BarsLinearPlacementPtr_CopyConstruct(BarsLinearPlacementPtr* b, BarsLinearPlacementPtr* other)
	{
		*(int*)b = 0;
		CNOI_ENG_BarsLinearPlacement* ptr = (CNOI_ENG_BarsLinearPlacement*)*(int*)other;
		if (ptr != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
			uint num = (uint)(*(int*)b);
			if (num != 0U)
			{
				CNOI_BaseRefCount_Release(num);
			}
		}
		*(int*)b = (int)ptr;
		return b;
	}

	/// <summary>
	/// Same steps as BarsLinearPlacementPtr_CopyConstruct, for a database object pointer.
	/// </summary>
	[SpecialName]
	internal unsafe static DBObjectPtr* DBObjectPtr_CopyConstruct(DBObjectPtr* b, DBObjectPtr* other)
	{
		*(int*)b = 0;
		CNOI_DBObject* ptr = (CNOI_DBObject*)*(int*)other;
		if (ptr != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
			uint num = (uint)(*(int*)b);
			if (num != 0U)
			{
				CNOI_BaseRefCount_Release(num);
			}
		}
		*(int*)b = (int)ptr;
		return b;
	}

	/// <summary>
	/// AddRef on the new object runs before Release on the old one. If the pointer is assigned the
	/// object it already holds, the count therefore never falls to zero in between. A null
	/// other_pRep releases the old object and leaves the slot at 0.
	/// </summary>
	internal unsafe static void BarsLinearPlacementPtr_Assign(BarsLinearPlacementPtr* b, CNOI_ENG_BarsLinearPlacement* other_pRep)
	{
		if (other_pRep != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		}
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
		*(int*)b = (int)other_pRep;
	}

	/// <summary>
	/// Same add-before-release order as BarsLinearPlacementPtr_Assign, for a database object
	/// pointer.
	/// </summary>
	internal unsafe static void DBObjectPtr_Assign(DBObjectPtr* b, CNOI_DBObject* other_pRep)
	{
		if (other_pRep != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		}
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
		*(int*)b = (int)other_pRep;
	}

	/// <summary>
	/// The layout is cx at offset 0 and cy at offset 4. The pointer is returned so the call can be
	/// used as an expression.
	/// </summary>
	internal unsafe static CSize* CSize_Construct(CSize* b, int initCX, int initCY)
	{
		*(int*)b = initCX;
		*(int*)((byte*)b + 4) = initCY;
		return b;
	}

	/// <summary>
	/// The layout is left, top, right and bottom at offsets 0, 4, 8 and 12. For example, (10, 20,
	/// 110, 70) gives a rectangle 100 wide and 50 high.
	/// </summary>
	internal unsafe static CRect* CRect_Construct(CRect* d, int l, int t, int r, int b)
	{
		*(int*)d = l;
		*(int*)((byte*)d + 4) = t;
		*(int*)((byte*)d + 8) = r;
		*(int*)((byte*)d + 12) = b;
		return d;
	}

	/// <summary>
	/// Returns the handle stored at offset 32, or null when the CWnd pointer itself is null, so
	/// callers may pass a null window.
	/// </summary>
	internal unsafe static HWND__* CWnd_GetSafeHwnd(CWnd* b)
	{
		int result;
		if (b == null)
		{
			result = 0;
		}
		else
		{
			result = *(int*)((byte*)b + 32);
		}
		return (HWND__*)result;
	}

	/// <summary>
	/// Draws nothing and reads neither argument.
	/// </summary>
	internal unsafe static void CWinFormsView_OnDraw(CWinFormsView* b, CDC* d)
	{
	}

	/// <summary>
	/// The int at offset 240 is a GCHandle to a CWinFormsEventsHelper, and that helper's m_pControl
	/// is the hosted control. When the handle target or the control is null,
	/// AfxThrowInvalidArgException is called.
	/// </summary>
	internal unsafe static Control CWinFormsControlSite_GetControl(CWinFormsControlSite* b)
	{
		Control pControl = ((CWinFormsEventsHelper)((GCHandle)new IntPtr(*(int*)((byte*)b + 240))).Target).m_pControl;
		if (((GCHandle)new IntPtr(*(int*)((byte*)b + 240))).Target == null || pControl == null)
		{
			AfxThrowInvalidArgException();
		}
		return pControl;
	}

	internal unsafe static void bsl(lg* b)
	{
		dks((CWnd*)b);
	}

	/// <summary>
	/// Offset 172 holds the control site pointer. The result is null when the view has no site;
	/// otherwise it is the site's control.
	/// </summary>
	internal unsafe static Control CWinFormsView_GetControl(CWinFormsView* b)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control result = null;
		if (ptr != null)
		{
			result = CWinFormsControlSite_GetControl(ptr);
		}
		return result;
	}

	/// <summary>
	/// Clears the iterator base's single 4-byte slot.
	/// </summary>
	internal unsafe static _Iterator_base* _Iterator_base_Construct(_Iterator_base* b)
	{
		*(int*)b = 0;
		return b;
	}

	/// <summary>
	/// Allocates 212 bytes and runs the constructor in place. flag becomes true only after the
	/// constructor returns. If the constructor throws, the finally block frees the raw memory and
	/// the exception continues up. On a normal return the caller owns the object. A null allocation
	/// returns null.
	/// </summary>
	internal unsafe static CObject* CNP__View_CreateObject()
	{
		CNP__View* ptr = (CNP__View*)@new(212U);
		bool flag = false;
		CNP__View* result;
		try
		{
			if (ptr != null)
			{
				result = CNP__View_CNP__View(ptr);
				flag = true;
			}
			else
			{
				result = null;
				flag = true;
			}
		}
		finally
		{
			if (!flag)
			{
				operator_delete((void*)ptr);
			}
		}
		return (CObject*)result;
	}

	/// <summary>
	/// Every CNP__View returns the same class-level runtime class.
	/// </summary>
	internal unsafe static CRuntimeClass* CNP__View_GetRuntimeClass()
	{
		return CNP__View_GetThisClass();
	}

	/// <summary>
	/// The message map is class-level, so the instance pointer is not consulted.
	/// </summary>
	internal unsafe static AFX_MSGMAP* CNP__View_GetMessageMap(CNP__View* b)
	{
		return CNP__View_GetThisMessageMap();
	}

	internal unsafe static bool CNP__View_OnCreate(CNP__View* b)
	{
		// The int at offset 88 is a GCHandle to a Type. Its parameterless constructor builds the
		// control, and the cast throws when the type is not a Palette_UserControl. The method
		// returns false when no such constructor exists.
		ConstructorInfo constructor = ((Type)((GCHandle)new IntPtr(*(int*)((byte*)b + 88))).Target).GetConstructor(new Type[0]);
		if (constructor != null)
		{
			Palette_UserControl palette_UserControl = (Palette_UserControl)constructor.Invoke(new object[0]);
			palette_UserControl.Palette_UserControl_Load(false);
			palette_UserControl.SetActualSelectedItemToUC();
			// If the last-state file exists, its state is read back. Otherwise the current state
			// is written and the file is deleted right away, so no file remains after that branch.
			string lastStateFileName = palette_UserControl.GetLastStateFileName(null);
			if (File.Exists(lastStateFileName))
			{
				palette_UserControl.Read_LastState();
			}
			else
			{
				palette_UserControl.Write_LastState();
				File.Delete(lastStateFileName);
			}
			return true;
		}
		return false;
	}

	/// <summary>
	/// Closes the palette control. With no site, control stays null and the call throws
	/// NullReferenceException.
	/// </summary>
	internal unsafe static void CNP__View_OnClose(CNP__View* b)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		((Palette_UserControl)control).Palette_UserControl_Close();
	}

	/// <summary>
	/// Forwards enable to the palette control. It follows the same site lookup as
	/// CNP__View_OnClose, with the same null behaviour.
	/// </summary>
	internal unsafe static void CNP__View_EnableControl(CNP__View* b, bool enable)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		((Palette_UserControl)control).EnableControl(enable);
	}

	/// <summary>
	/// Forwards the int at offset 84 to CNP__View_NotifyPaletteStartStop; sender and e are not
	/// read.
	/// </summary>
	internal unsafe static void CNP__View_OnPaletteStartStop(CNP__View* b, object sender, EventArgs e)
	{
		CNP__View_NotifyPaletteStartStop(b, *(int*)((byte*)b + 84));
	}

	/// <summary>
	/// Offset 84 of the placement view holds its document pointer; the other view helpers read the
	/// same slot directly.
	/// </summary>
	internal unsafe static CNP_RVerlegung_Doc* CNP_RVerlegung_View_GetDocument(CNP_RVerlegung_View* b)
	{
		return (CNP_RVerlegung_Doc*)*(int*)((byte*)b + 84);
	}

	/// <summary>
	/// The lookup runs from site to NP_RVerlegungUC to DLG_Ctrl.DataClass to RVerl_Modif_Dlg_Data,
	/// and the getters below share it. i indexes the array directly, so a value outside 0..Count-1
	/// throws IndexOutOfRangeException.
	/// </summary>
	internal unsafe static RVerlModif_General CNP_RVerlegung_View_GetModifGeneral(CNP_RVerlegung_View* b, int i)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		return ((RVerl_Modif_Dlg_Data)((Palette_UserControl)(NP_RVerlegungUC)control).DLG_Ctrl.DataClass).Data_ModifGeneral[i];
	}

	/// <summary>
	/// DlgDataToDoc checks lfnr against this count before it reads a general row.
	/// </summary>
	internal unsafe static int CNP_RVerlegung_View_GetModifGeneralCount(CNP_RVerlegung_View* b)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		return ((RVerl_Modif_Dlg_Data)((Palette_UserControl)(NP_RVerlegungUC)control).DLG_Ctrl.DataClass).Data_ModifGeneral.Length;
	}

	internal unsafe static RVerlModif_Rotation CNP_RVerlegung_View_GetModifRotation(CNP_RVerlegung_View* b, int i)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		return ((RVerl_Modif_Dlg_Data)((Palette_UserControl)(NP_RVerlegungUC)control).DLG_Ctrl.DataClass).Data_ModifRotation[i];
	}

	internal unsafe static int CNP_RVerlegung_View_GetModifRotationCount(CNP_RVerlegung_View* b)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		return ((RVerl_Modif_Dlg_Data)((Palette_UserControl)(NP_RVerlegungUC)control).DLG_Ctrl.DataClass).Data_ModifRotation.Length;
	}

	/// <summary>
	/// The selected-object vector is embedded in the document at offset 628, not pointed to. Its
	/// begin and end pointers sit at +4 and +8.
	/// </summary>
	internal unsafe static DBObjectPtrVector* CNP_RVerlegung_Doc_GetSelectedObjects(CNP_RVerlegung_Doc* b)
	{
		return (DBObjectPtrVector*)((byte*)b + 628);
	}

	/// <summary>
	/// Returns the address of a second vector embedded at offset 644.
	/// </summary>
	internal unsafe static DBObjectPtrVector* btl(CNP_RVerlegung_Doc* b)
	{
		return (DBObjectPtrVector*)((byte*)b + 644);
	}

	internal unsafe static void btm(CNP_RVerlegung_Doc* b)
	{
		bwq((DBObjectPtrVector*)((byte*)b + 644));
	}

	internal unsafe static mr* bto(CNP_RVerlegung_Doc* b)
	{
		return (mr*)((byte*)b + 708);
	}

	internal unsafe static ms* btp(CNP_RVerlegung_Doc* b)
	{
		return (ms*)((byte*)b + 712);
	}

	/// <summary>
	/// The start point is stored as three doubles at offsets 160, 168 and 176 (x, y, z).
	/// </summary>
	internal unsafe static void CNP_RVerlegung_Doc_SetStartPoint(CNP_RVerlegung_Doc* b, double x, double y, double z)
	{
		*(double*)((byte*)b + 160) = x;
		*(double*)((byte*)b + 168) = y;
		*(double*)((byte*)b + 176) = z;
	}

	/// <summary>
	/// The end point is stored as three doubles at offsets 192, 200 and 208 (x, y, z), which
	/// GetLength pairs with the start point.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_Doc_SetEndPoint(CNP_RVerlegung_Doc* b, double x, double y, double z)
	{
		*(double*)((byte*)b + 192) = x;
		*(double*)((byte*)b + 200) = y;
		*(double*)((byte*)b + 208) = z;
	}

	/// <summary>
	/// When the definition type is 2, the length is the absolute z difference. For any other type
	/// it is the x/y distance, and z is ignored. Example: start (0,0,5) and end (3,4,1) give |1-5|
	/// = 4 for type 2 and sqrt(9+16) = 5 otherwise.
	/// </summary>
	internal unsafe static double CNP_RVerlegung_Doc_GetLength(CNP_RVerlegung_Doc* b)
	{
		if (*(int*)((byte*)b + 696) == 2)
		{
			return Math.Abs(*(double*)((byte*)b + 208) - *(double*)((byte*)b + 176));
		}
		double num = *(double*)((byte*)b + 192) - *(double*)((byte*)b + 160);
		double num2 = *(double*)((byte*)b + 200) - *(double*)((byte*)b + 168);
		return Math.Sqrt(num2 * num2 + num * num);
	}

	/// <summary>
	/// These setters each write one field at a fixed offset without checking the value.
	/// DlgDataToDoc writes most of the same offsets directly.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_Doc_SetStabAnzahl(CNP_RVerlegung_Doc* b, int dv)
	{
		*(int*)((byte*)b + 884) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetLage(CNP_RVerlegung_Doc* b, int dv)
	{
		*(int*)((byte*)b + 888) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetRandAbstAnfang(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 896) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetRandAbstEnde(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 904) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetRandWinkelAnfang(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 912) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetRandWinkelEnde(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 920) = dv;
	}

	/// <summary>
	/// The getter and SetPlacementtyp share the int at offset 928.
	/// </summary>
	internal unsafe static int CNP_RVerlegung_Doc_GetPlacementtyp(CNP_RVerlegung_Doc* b)
	{
		return *(int*)((byte*)b + 928);
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetPlacementtyp(CNP_RVerlegung_Doc* b, int dv)
	{
		*(int*)((byte*)b + 928) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetBetonDeckungAnfang(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 936) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetBetonDeckungEnde(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 944) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetBetonDeckungVerlegung(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 952) = dv;
	}

	/// <summary>
	/// The value is in radians, because DlgDataToDoc converts the dialog's degrees before storing
	/// it.
	/// </summary>
	internal unsafe static double CNP_RVerlegung_Doc_GetVerlegeWinkel(CNP_RVerlegung_Doc* b)
	{
		return *(double*)((byte*)b + 960);
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetVerlegeWinkel(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 960) = dv;
	}

	/// <summary>
	/// Also held in radians; DlgDataToDoc converts DeltaWinkel from degrees.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_Doc_SetDeltaWinkel(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 968) = dv;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetStabAbstand(CNP_RVerlegung_Doc* b, double dv)
	{
		*(double*)((byte*)b + 1024) = dv;
	}

	internal unsafe static pm* buj(CNP_RVerlegung_Doc* b)
	{
		return (pm*)((byte*)b + 676);
	}

	internal unsafe static pn* buk(CNP_RVerlegung_Doc* b)
	{
		return (pn*)((byte*)b + 680);
	}

	/// <summary>
	/// The enum is stored as its int value at offset 692.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_Doc_SetTempPlacementView(CNP_RVerlegung_Doc* b, NP_TempPlacementView d)
	{
		*(int*)((byte*)b + 692) = (int)d;
	}

	/// <summary>
	/// Offset 696 holds the definition type that selects the branches in GetLength, OnValueChanged,
	/// DlgDataToDoc and SetIsModelBewehrenActiv.
	/// </summary>
	internal unsafe static NP_PlacementDefinitionTyp CNP_RVerlegung_Doc_GetPlacementDefinitionTyp(CNP_RVerlegung_Doc* b)
	{
		return (NP_PlacementDefinitionTyp)(*(int*)((byte*)b + 696));
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetInputPointPosition(CNP_RVerlegung_Doc* b, NP_InputPointPosition d)
	{
		*(int*)((byte*)b + 1000) = (int)d;
	}

	/// <summary>
	/// Offset 704 holds the input state; OnValueChanged compares it with 5 and with 9 to 12.
	/// </summary>
	internal unsafe static NP_Doc_InputActual CNP_RVerlegung_Doc_GetInputActual(CNP_RVerlegung_Doc* b)
	{
		return (NP_Doc_InputActual)(*(int*)((byte*)b + 704));
	}

	/// <summary>
	/// DlgDataToDoc writes only 1 or 0 here. OnValueChanged compares the value before and after a
	/// copy.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_Doc_SetTransportPunktFix(CNP_RVerlegung_Doc* b, int d)
	{
		*(int*)((byte*)b + 1004) = d;
	}

	internal unsafe static int CNP_RVerlegung_Doc_GetTransportPunktFix(CNP_RVerlegung_Doc* b)
	{
		return *(int*)((byte*)b + 1004);
	}

	/// <summary>
	/// dx is at offset 984 and dy at offset 992.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_Doc_SetAbstand_dx(CNP_RVerlegung_Doc* b, double d)
	{
		*(double*)((byte*)b + 984) = d;
	}

	internal unsafe static void CNP_RVerlegung_Doc_SetAbstand_dy(CNP_RVerlegung_Doc* b, double d)
	{
		*(double*)((byte*)b + 992) = d;
	}

	/// <summary>
	/// Same pattern as CNP__View_CreateObject, for the 224-byte placement view.
	/// </summary>
	internal unsafe static CObject* CNP_RVerlegung_View_CreateObject()
	{
		CNP_RVerlegung_View* ptr = (CNP_RVerlegung_View*)@new(224U);
		bool flag = false;
		CNP_RVerlegung_View* result;
		try
		{
			if (ptr != null)
			{
				result = CNP_RVerlegung_View_CNP_RVerlegung_View(ptr);
				flag = true;
			}
			else
			{
				result = null;
				flag = true;
			}
		}
		finally
		{
			if (!flag)
			{
				operator_delete((void*)ptr);
			}
		}
		return (CObject*)result;
	}

	/// <summary>
	/// Returns the palette's dialog data object, reached through the same site and cast chain as
	/// the row getters.
	/// </summary>
	internal unsafe static RVerl_Modif_Dlg_Data CNP_RVerlegung_View_GetDlgData(CNP_RVerlegung_View* b)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		return (RVerl_Modif_Dlg_Data)((Palette_UserControl)(NP_RVerlegungUC)control).DLG_Ctrl.DataClass;
	}

	/// <summary>
	/// init acts as flags: 1 picks a palette page from the first selected object, 2 runs bvh and
	/// then refreshes the graphic values, and 3 does both in that order.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_View_InitPalette(CNP_RVerlegung_View* b, int init)
	{
		CNP_RVerlegung_Doc* ptr = (CNP_RVerlegung_Doc*)*(int*)((byte*)b + 84);
		CWinFormsControlSite* ptr2 = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr2 != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr2);
		}
		NP_RVerlegungUC np_RVerlegungUC = (NP_RVerlegungUC)control;
		if (init == 1 || init == 3)
		{
			// Begin is at +4 and end at +8. The count is their byte difference shifted right by 2,
			// as each element is a 4-byte pointer; for example, begin 1000 and end 1012 give 3.
			DBObjectPtrVector* ptr3 = (DBObjectPtrVector*)((byte*)ptr + 628);
			uint num = (uint)(*(int*)((byte*)ptr3 + 4));
			if (num != 0U)
			{
				int num2 = *(int*)((byte*)ptr3 + 8) - (int)num >> 2;
				if ((uint)num2 > 0U)
				{
					// Only the first selected object is tested. It opens the "modify" page if
					// CNOI_Object_IsKindOf matches it against dju(), otherwise "rotation" if it
					// matches djt(). Any other object leaves the page unchanged.
					if (CNOI_Object_IsKindOf((CNOI_Object*)DBObjectPtr_Get((DBObjectPtr*)*(int*)((byte*)ptr3 + 4)), dju()))
					{
						((Palette_UserControl)np_RVerlegungUC).selectionUC_DoubleClick_event("modify");
					}
					else if (CNOI_Object_IsKindOf((CNOI_Object*)DBObjectPtr_Get(Module1.DBObjectPtrVector_At(ptr3, 0U)), djt()))
					{
						((Palette_UserControl)np_RVerlegungUC).selectionUC_DoubleClick_event("rotation");
					}
				}
			}
		}
		if (init == 2 || init == 3)
		{
			Module1.bvh(b);
			((Palette_UserControl)np_RVerlegungUC).DLG_Ctrl.InitAllActiveValueInGraphic();
		}
	}

	/// <summary>
	/// Switches the palette to its "auto" page. When there is no control it does nothing instead of
	/// throwing.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_View_SelectAutoPage(CNP_RVerlegung_View* b)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		NP_RVerlegungUC np_RVerlegungUC = (NP_RVerlegungUC)control;
		if (np_RVerlegungUC != null)
		{
			((Palette_UserControl)np_RVerlegungUC).selectionUC_DoubleClick_event("auto");
		}
	}

	/// <summary>
	/// Switches on the definition type minus 2. Case 0 is type 2; cases 1, 2 and 5 to 10 are types
	/// 3, 4 and 7 to 12; case 3 is type 5; case 4 is type 6. Types below 2 or above 12 change
	/// nothing.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_View_OnValueChanged(CNP_RVerlegung_View* b, object sender, EventArgs e)
	{
		CNP_RVerlegung_Doc* ptr = (CNP_RVerlegung_Doc*)*(int*)((byte*)b + 84);
		switch (*(int*)((byte*)ptr + 696) - 2)
		{
		// Type 2 always copies row 0 and calls bvr, whatever the input state.
		case 0:
			CNP_RVerlegung_View_DlgDataToDoc(b, 0);
			Module1.bvr(b);
			break;
		case 1:
		case 2:
		case 5:
		case 6:
		case 7:
		case 8:
		case 9:
		case 10:
			// These types copy row 0 and call bvr only while the input state is 5.
			if (*(int*)((byte*)ptr + 704) == 5)
			{
				CNP_RVerlegung_View_DlgDataToDoc(b, 0);
				Module1.bvr(b);
			}
			break;
		case 3:
		{
			int num = *(int*)((byte*)ptr + 704);
			// Type 5 continues only for input states 9 to 12; any other state returns without
			// copying.
			switch (num)
			{
			case 9:
			case 10:
			case 11:
				break;
			default:
				if (num != 12)
				{
					return;
				}
				break;
			}
			// TransportPunktFix is read before and after the copy. When it changed, the int at
			// offset 376 is set to 1, and if it became 0 the doubles at 400 and 408 are also
			// cleared.
			int num2 = *(int*)((byte*)ptr + 1004);
			CNP_RVerlegung_View_DlgDataToDoc(b, 0);
			int num3 = *(int*)((byte*)ptr + 1004);
			if (num2 != num3)
			{
				if (num3 == 0)
				{
					*(double*)((byte*)ptr + 400) = 0.0;
					*(double*)((byte*)ptr + 408) = 0.0;
				}
				*(int*)((byte*)ptr + 376) = 1;
			}
			Module1.bvr(b);
			break;
		}
		// Type 6 with input state 5 copies row 0, then calls bvr only when bvw returns 0.
		case 4:
			if (*(int*)((byte*)ptr + 704) == 5)
			{
				CNP_RVerlegung_View_DlgDataToDoc(b, 0);
				if (bvw(b) == 0)
				{
					Module1.bvr(b);
				}
			}
			break;
		}
	}

	internal unsafe static void CNP_RVerlegung_View_InitAllActiveValueInGraphic(CNP_RVerlegung_View* b, object sender, EventArgs e)
	{
		CWinFormsControlSite* ptr = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr);
		}
		((Palette_UserControl)(NP_RVerlegungUC)control).DLG_Ctrl.InitAllActiveValueInGraphic();
	}

	/// <summary>
	/// Copies dialog row lfnr into the document. Types 2 to 6 and 10 read general rows, and type 8
	/// reads rotation rows. It returns 1 when lfnr is past the last row of that list. Otherwise it
	/// returns 0, which includes other types that copy nothing.
	/// </summary>
	internal unsafe static int CNP_RVerlegung_View_DlgDataToDoc(CNP_RVerlegung_View* b, int lfnr)
	{
		CNP_RVerlegung_Doc* ptr = (CNP_RVerlegung_Doc*)*(int*)((byte*)b + 84);
		int num = *(int*)((byte*)ptr + 696);
		switch (num)
		{
		case 2:
		case 3:
		case 4:
		case 5:
		case 6:
		case 10:
			if (lfnr >= Module1.CNP_RVerlegung_View_GetModifGeneralCount(b))
			{
				return 1;
			}
			// VerlegeWinkel is converted from degrees to radians, so 90 becomes about 1.5708.
			// TransportPunktFix is stored as 1 or 0. Type 5 then forces StabAnzahl to 1, whatever
			// the row holds.
			RVerlModif_General rverlModif_General = Module1.CNP_RVerlegung_View_GetModifGeneral(b, lfnr);
			*(int*)((byte*)ptr + 884) = (int)rverlModif_General.StabAnzahl;
			if (*(int*)((byte*)ptr + 696) == 5)
			{
				*(int*)((byte*)ptr + 884) = 1;
			}
			*(double*)((byte*)ptr + 896) = rverlModif_General.RandAbstAnfang;
			*(double*)((byte*)ptr + 904) = rverlModif_General.RandAbstEnde;
			*(int*)((byte*)ptr + 928) = rverlModif_General.GetPlacementtyp();
			*(double*)((byte*)ptr + 936) = rverlModif_General.BetonDeckungAnfang;
			*(double*)((byte*)ptr + 944) = rverlModif_General.BetonDeckungEnde;
			*(double*)((byte*)ptr + 952) = rverlModif_General.BetonDeckungVerlegung;
			*(double*)((byte*)ptr + 960) = rverlModif_General.VerlegeWinkel * 3.141592654 / 180.0;
			*(double*)((byte*)ptr + 1024) = rverlModif_General.StabAbstand;
			*(int*)((byte*)ptr + 888) = rverlModif_General.Lage;
			*(double*)((byte*)ptr + 984) = rverlModif_General.Abstand_dx;
			*(double*)((byte*)ptr + 992) = rverlModif_General.Abstand_dy;
			*(int*)((byte*)ptr + 1004) = (rverlModif_General.TransportPunktFix ? 1 : 0);
			// Maps the dialog's TransportPunktLage type to the document's input point code: 1 to 3
			// keep their value, 4 gives 7, 6 gives 8, 7 gives 4, 8 gives 5, 9 gives 6, and
			// anything else, including 5, gives 0.
			switch ((int)rverlModif_General.TransportPunktLage.m_Type)
			{
			case 1:
				*(int*)((byte*)ptr + 1000) = 1;
				break;
			case 2:
				*(int*)((byte*)ptr + 1000) = 2;
				break;
			case 3:
				*(int*)((byte*)ptr + 1000) = 3;
				break;
			case 4:
				*(int*)((byte*)ptr + 1000) = 7;
				break;
			case 6:
				*(int*)((byte*)ptr + 1000) = 8;
				break;
			case 7:
				*(int*)((byte*)ptr + 1000) = 4;
				break;
			case 8:
				*(int*)((byte*)ptr + 1000) = 5;
				break;
			case 9:
				*(int*)((byte*)ptr + 1000) = 6;
				break;
			default:
				*(int*)((byte*)ptr + 1000) = 0;
				break;
			}
			break;
		// The rotation path writes through the setters. VerlegeWinkel and DeltaWinkel are
		// converted from degrees to radians, while RandWinkelAnfang and RandWinkelEnde are stored
		// as given.
		case 8:
			if (lfnr >= Module1.CNP_RVerlegung_View_GetModifRotationCount(b))
			{
				return 1;
			}
			RVerlModif_Rotation rverlModif_Rotation = Module1.CNP_RVerlegung_View_GetModifRotation(b, lfnr);
			Module1.CNP_RVerlegung_Doc_SetStabAnzahl(ptr, (int)rverlModif_Rotation.StabAnzahl);
			*(double*)((byte*)ptr + 912) = rverlModif_Rotation.RandWinkelAnfang;
			Module1.CNP_RVerlegung_Doc_SetRandWinkelEnde(ptr, rverlModif_Rotation.RandWinkelEnde);
			Module1.CNP_RVerlegung_Doc_SetPlacementtyp(ptr, rverlModif_Rotation.GetPlacementtyp());
			Module1.CNP_RVerlegung_Doc_SetBetonDeckungAnfang(ptr, rverlModif_Rotation.BetonDeckungAnfang);
			Module1.CNP_RVerlegung_Doc_SetBetonDeckungEnde(ptr, rverlModif_Rotation.BetonDeckungEnde);
			Module1.CNP_RVerlegung_Doc_SetBetonDeckungVerlegung(ptr, rverlModif_Rotation.BetonDeckungVerlegung);
			Module1.CNP_RVerlegung_Doc_SetVerlegeWinkel(ptr, rverlModif_Rotation.VerlegeWinkel * 3.14159265 / 180.0);
			Module1.CNP_RVerlegung_Doc_SetDeltaWinkel(ptr, rverlModif_Rotation.DeltaWinkel * 3.14159265 / 180.0);
			break;
		}
		return 0;
	}

	/// <summary>
	/// Acts only for type 8 with at least one rotation row. It reads the document's placement angle
	/// in radians and passes it to row 0 in degrees, so 0.7854 becomes about 45.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_View_InitPlacementAngle(CNP_RVerlegung_View* b)
	{
		CNP_RVerlegung_Doc* ptr = (CNP_RVerlegung_Doc*)*(int*)((byte*)b + 84);
		if (*(int*)((byte*)ptr + 696) == 8 && Module1.CNP_RVerlegung_View_GetModifRotationCount(b) != 0)
		{
			RVerlModif_Rotation rverlModif_Rotation = Module1.CNP_RVerlegung_View_GetModifRotation(b, 0);
			if (rverlModif_Rotation != null)
			{
				double num = CNP_RVerlegung_Doc_GetPlacementAngle(ptr);
				rverlModif_Rotation.InitPlacementAngle(num * 180.0 / 3.14159265);
			}
		}
	}

	/// <summary>
	/// For types 2 to 6 and 10, the document's IsModelBewehrenActiv flag is pushed into general row
	/// 0. It returns before the refresh when there is no row or the row is null. Every other type
	/// goes straight to the refresh.
	/// </summary>
	internal unsafe static void CNP_RVerlegung_View_SetIsModelBewehrenActiv(CNP_RVerlegung_View* b)
	{
		CNP_RVerlegung_Doc* ptr = (CNP_RVerlegung_Doc*)*(int*)((byte*)b + 84);
		int num = *(int*)((byte*)ptr + 696);
		switch (num)
		{
		case 2:
		case 3:
		case 4:
		case 5:
		case 6:
		case 10:
		{
			if (Module1.CNP_RVerlegung_View_GetModifGeneralCount(b) == 0)
			{
				return;
			}
			RVerlModif_General rverlModif_General = Module1.CNP_RVerlegung_View_GetModifGeneral(b, 0);
			if (rverlModif_General == null)
			{
				return;
			}
			bool isModelBewehrenActiv = CNP_RVerlegung_Doc_IsModelBewehrenActiv(ptr);
			rverlModif_General.SetIsModelBewehrenActiv(isModelBewehrenActiv);
			break;
		}
		}
		// Refreshes the property grid of the palette's selected tab, so it shows the updated row
		// value.
		CWinFormsControlSite* ptr2 = (CWinFormsControlSite*)*(int*)((byte*)b + 172);
		Control control = null;
		if (ptr2 != null)
		{
			control = Module1.CWinFormsControlSite_GetControl(ptr2);
		}
		((Palette_UserControl)(NP_RVerlegungUC)control).Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
	}

	/// <summary>
	/// The slot holds a GCHandle as an int, and its target is cast to CWinFormsEventsHelper.
	/// </summary>
	internal unsafe static CWinFormsEventsHelper CNP__View_GetEventsHelper(EventsHelperHandle* b)
	{
		return (CWinFormsEventsHelper)((GCHandle)new IntPtr(*(int*)b)).Target;
	}

	/// <summary>
	/// Identical to CNP__View_GetEventsHelper.
	/// </summary>
	internal unsafe static CWinFormsEventsHelper CNP_RVerlegung_View_GetEventsHelper(EventsHelperHandle* b)
	{
		return (CWinFormsEventsHelper)((GCHandle)new IntPtr(*(int*)b)).Target;
	}

	/// <summary>
	/// Allocates a normal GC handle that keeps the type alive. It must be paired with TypeHandle_Destruct, which
	/// frees the handle and sets the slot to 0.
	/// </summary>
	internal unsafe static TypeHandle* TypeHandle_Construct(TypeHandle* b, Type t)
	{
		*(int*)b = (int)(IntPtr)GCHandle.Alloc(t);
		return b;
	}

	[DebuggerStepThrough]
	internal unsafe static void TypeHandle_Destruct(TypeHandle* b)
	{
		GCHandle gchandle = (GCHandle)new IntPtr(*(int*)b);
		gchandle.Free();
		*(int*)b = 0;
	}

	/// <summary>
	/// Retargets the existing handle instead of allocating a new one. The slot keeps its value, and
	/// only TypeHandle_Destruct frees it.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static TypeHandle* TypeHandle_Assign(TypeHandle* b, Type t)
	{
		GCHandle gchandle = (GCHandle)new IntPtr(*(int*)b);
		gchandle.Target = t;
		return b;
	}

	/// <summary>
	/// The slot must hold a handle allocated by TypeHandle_Construct; its target is cast to Type.
	/// </summary>
	internal unsafe static Type TypeHandle_GetTarget(TypeHandle* b)
	{
		GCHandle gchandle = (GCHandle)new IntPtr(*(int*)b);
		return (Type)gchandle.Target;
	}

	/// <summary>
	/// Allocates a normal handle with a null target, so a delegate can be set on it later.
	/// DelegateHandle_Destruct frees it and zeroes the slot.
	/// </summary>
	[DebuggerStepThrough]
	internal unsafe static DelegateHandle* DelegateHandle_Construct(DelegateHandle* b)
	{
		*(int*)b = (int)(IntPtr)GCHandle.Alloc(null);
		return b;
	}

	[DebuggerStepThrough]
	internal unsafe static void DelegateHandle_Destruct(DelegateHandle* b)
	{
		GCHandle gchandle = (GCHandle)new IntPtr(*(int*)b);
		gchandle.Free();
		*(int*)b = 0;
	}

	/// <summary>
	/// Creates the proxy lazily. The GCHandle at offset 4 starts with a null target, and the first
	/// call stores a proxy bound to pNativeTarget. Later calls return that cached proxy even when
	/// pNativeTarget differs.
	/// </summary>
	internal unsafe static CNP__View.delegate_proxy_type CNP__View_GetDelegateProxy(DelegateProxyFactory* b, CNP__View* pNativeTarget)
	{
		if (((GCHandle)new IntPtr(*(int*)((byte*)b + 4))).Target == null)
		{
			CNP__View.delegate_proxy_type proxy = new CNP__View.delegate_proxy_type(pNativeTarget);
			GCHandle gchandle = (GCHandle)new IntPtr(*(int*)((byte*)b + 4));
			gchandle.Target = proxy;
		}
		return (CNP__View.delegate_proxy_type)((GCHandle)new IntPtr(*(int*)((byte*)b + 4))).Target;
	}

	/// <summary>
	/// Returns 0 when the begin pointer at +4 is null, otherwise (end − begin) / 4. For example,
	/// begin 200 and end 212 give 3.
	/// </summary>
	internal unsafe static uint DBObjectPtrVector_Size(DBObjectPtrVector* b)
	{
		uint num = (uint)(*(int*)((byte*)b + 4));
		int result;
		if (num == 0U)
		{
			result = 0;
		}
		else
		{
			result = *(int*)((byte*)b + 8) - (int)num >> 2;
		}
		return (uint)result;
	}

	/// <summary>
	/// Checks _Pos against the same count and calls _invalid_parameter_noinfo when the vector is
	/// empty or _Pos is out of range. It then returns begin + 4·_Pos.
	/// </summary>
	internal unsafe static DBObjectPtr* DBObjectPtrVector_At(DBObjectPtrVector* b, uint _Pos)
	{
		uint num = (uint)(*(int*)((byte*)b + 4));
		bool inRange = false;
		if (num != 0U)
		{
			int num2 = *(int*)((byte*)b + 8) - (int)num >> 2;
			inRange = _Pos < (uint)num2;
		}
		if (!inRange)
		{
			_invalid_parameter_noinfo();
		}
		return (DBObjectPtr*)((int)(_Pos * 4U) + *(int*)((byte*)b + 4));
	}

	/// <summary>
	/// Drops this pointer's reference when the slot is non-zero; the slot itself is not cleared.
	/// </summary>
	internal unsafe static void GeometryPtr_Destruct(GeometryPtr* b)
	{
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
	}

	/// <summary>
	/// Same copy pattern as the other CopyConstruct helpers, for a geometry pointer.
	/// </summary>
	[SpecialName]
	internal unsafe static GeometryPtr* GeometryPtr_CopyConstruct(GeometryPtr* b, GeometryPtr* other)
	{
		*(int*)b = 0;
		CNOI_Geometry* ptr = (CNOI_Geometry*)*(int*)other;
		if (ptr != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
			uint num = (uint)(*(int*)b);
			if (num != 0U)
			{
				CNOI_BaseRefCount_Release(num);
			}
		}
		*(int*)b = (int)ptr;
		return b;
	}

	/// <summary>
	/// Each RefPtr_Destruct overload releases the object held in the slot when the slot is
	/// non-zero.
	/// </summary>
	internal unsafe static void RefPtr_Destruct(pm* b)
	{
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
	}

	internal unsafe static void BarsRotationalPlacementStylePtr_Destruct(BarsRotationalPlacementStylePtr* b)
	{
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
	}

	/// <summary>
	/// Same copy pattern, for a rotational placement style pointer.
	/// </summary>
	[SpecialName]
	internal unsafe static BarsRotationalPlacementStylePtr* BarsRotationalPlacementStylePtr_CopyConstruct(BarsRotationalPlacementStylePtr* b, BarsRotationalPlacementStylePtr* other)
	{
		*(int*)b = 0;
		CNOI_ENG_BarsRotationalPlacementStyle* ptr = (CNOI_ENG_BarsRotationalPlacementStyle*)*(int*)other;
		if (ptr != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
			uint num = (uint)(*(int*)b);
			if (num != 0U)
			{
				CNOI_BaseRefCount_Release(num);
			}
		}
		*(int*)b = (int)ptr;
		return b;
	}

	internal unsafe static void RefPtr_Destruct(ps* b)
	{
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
	}

	/// <summary>
	/// Stores p and adds a reference if it is non-null. The caller keeps its own reference, and
	/// GeoMatrixPtr_Destruct later balances the one taken here.
	/// </summary>
	internal unsafe static GeoMatrixPtr* GeoMatrixPtr_Construct(GeoMatrixPtr* b, CNOI_GeoMatrix_4x4* p)
	{
		*(int*)b = (int)p;
		if (p != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		}
		return b;
	}

	internal unsafe static void GeoMatrixPtr_Destruct(GeoMatrixPtr* b)
	{
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
	}

	/// <summary>
	/// Uses the same add-before-release order as the other Assign helpers, so assigning an object
	/// to itself keeps it alive. It returns b so calls can be chained.
	/// </summary>
	internal unsafe static GeoMatrixPtr* GeoMatrixPtr_Assign(GeoMatrixPtr* b, GeoMatrixPtr* other)
	{
		CNOI_GeoMatrix_4x4* ptr = (CNOI_GeoMatrix_4x4*)*(int*)other;
		if (ptr != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)ptr);
		}
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
		*(int*)b = (int)ptr;
		return b;
	}

	internal unsafe static void RefPtr_Destruct(pv* b)
	{
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
	}

	internal unsafe static void RefPtr_Destruct(pw* b)
	{
		uint num = (uint)(*(int*)b);
		if (num != 0U)
		{
			CNOI_BaseRefCount_Release(num);
		}
	}
}
