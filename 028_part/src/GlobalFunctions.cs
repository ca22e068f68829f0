/*
 * Static helpers link native MFC view and document objects to the managed Windows Forms palette
 * controls shown inside them, reading native fields through fixed byte offsets. For a bending form
 * view, data flows from the view's control site (GetViewControl), through the GCHandle that
 * resolves to the control (GetControl), to the user control (GetUserControl), and then to its
 * dialog data (GetDialogData). Most of the bending form accessors read or write the first entry of
 * that data's Position array. The two Register methods attach handlers taken from a delegate proxy
 * map stored inside the view, so the control must be created before either is called.
 */
#pragma warning disable 1591

using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

using Dormebex.Delegates;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.NP_FFBew2000;

using Mfc = Microsoft.VisualC.MFC;
using DelegateMap = msclr.delegate_map.@internal.DelegateProxyFactory_FFBew2000View;

internal static unsafe partial class GlobalFunctions {

	#region NOI wrapper accessors

	/// <summary>
	/// Returns the pointer stored 64 bytes into the wrapper; nothing is checked, so a null stored
	/// there comes back as null.
	/// </summary>
	internal static CBewFormPol* GetBewFormPol (CNP_FFBew2000_NOI_Wrapper* noi) {
		return *(CBewFormPol**) ((byte*) noi + 64);
	}

	internal static int GetObjectIndex (CNP_FFBew2000_NOI_Wrapper* noi) {
		return *(int*) ((byte*) noi + 36);
	}

	/// <summary>
	/// Shares byte 40 with SetModified; any nonzero byte counts as modified.
	/// </summary>
	internal static bool IsModified (CNP_FFBew2000_NOI_Wrapper* noi) {
		return *((byte*) noi + 40) != 0;
	}

	internal static void SetModified (CNP_FFBew2000_NOI_Wrapper* noi, bool modified) {
		*(bool*) ((byte*) noi + 40) = modified;
	}

	/// <summary>
	/// Reads byte 184 on its own; it is separate from the modified flag at byte 40.
	/// </summary>
	internal static bool IsNewObject (CNP_FFBew2000_NOI_Wrapper* noi) {
		return *((byte*) noi + 184) != 0;
	}

	/// <summary>
	/// Reinterprets the pointer as its std::exception base and runs that destructor on it.
	/// </summary>
	internal static void DestroyBadWeakPtr (boost.bad_weak_ptr* ptr) {
		std_exception_Destruct ((std.exception*) ptr);
	}

	#endregion


	#region Document accessors

	internal static CStdLine2DArray* GetLineArray (CNP_FFBew2000_Doc* doc) {
		return *(CStdLine2DArray**) ((byte*) doc + 280);
	}

	/// <summary>
	/// Unlike the neighbouring accessors, this returns the address of an embedded vector at offset
	/// 116 rather than a pointer stored there.
	/// </summary>
	internal static std.DBObjectPtrVector* GetNoiFont (CNP_FFBew2000_Doc* doc) {
		return (std.DBObjectPtrVector*) ((byte*) doc + 116);
	}

	internal static void SetUpdateFlag (CNP_FFBew2000_Doc* doc, bool update) {
		*(bool*) ((byte*) doc + 132) = update;
	}

	/// <summary>
	/// Offset 904 holds the wrapper pointer that SetDatumPlane passes to every datum-plane call.
	/// </summary>
	internal static CNP_FFBew2000_NOI_Wrapper* GetNoiWrapper (CNP_FFBew2000_Doc* doc) {
		return *(CNP_FFBew2000_NOI_Wrapper**) ((byte*) doc + 904);
	}

	#endregion


	#region Windows Forms view and control site

	internal static void OnDraw (Mfc.CWinFormsView* view, CDC* dc) {
	}

	/// <summary>
	/// Steps back 236 bytes from the site to the enclosing object before forwarding; the sender and
	/// event arguments are dropped.
	/// </summary>
	internal static void ForwardEventToSite (Mfc.CWinFormsControlSite* site, object sender, EventArgs e) {
		eqk ((Mfc.CWinFormsControlSite*) ((byte*) site - 236));
	}

	/// <summary>
	/// Same 236-byte step back as ForwardEventToSite, but the result is reinterpreted as a
	/// COleControlSite.
	/// </summary>
	internal static void ForwardEventToOleSite (Mfc.CWinFormsControlSite* site, object sender, EventArgs e) {
		eqj ((COleControlSite*) ((byte*) site - 236));
	}

	/// <summary>
	/// The handle comes from a 32-bit int at offset 240 that is widened into an IntPtr; its target
	/// must be a CWinFormsEventsHelper whose m_pControl is set, or an invalid-argument exception is
	/// thrown.
	/// </summary>
	internal static Control GetControl (Mfc.CWinFormsControlSite* site) {
		GCHandle handle = GCHandle.FromIntPtr (new IntPtr (*(int*) ((byte*) site + 240)));
		Control control = ((Mfc.CWinFormsEventsHelper) handle.Target).m_pControl;
		if (handle.Target == null || control == null) {
			AfxThrowInvalidArgException ();
		}
		return control;
	}

	internal static void ReleaseWindow (Mfc.jz* window) {
		eqg ((CWnd*) window);
	}

	/// <summary>
	/// Returns null when the site pointer at offset 172 is null, so callers that cast the result
	/// get nothing to act on.
	/// </summary>
	internal static Control GetViewControl (Mfc.CWinFormsView* view) {
		Mfc.CWinFormsControlSite* site = *(Mfc.CWinFormsControlSite**) ((byte*) view + 172);
		Control control = null;
		if (site != null) {
			control = GetControl (site);
		}
		return control;
	}

	#endregion


	#region Base view

	/// <summary>
	/// Allocates 212 bytes and constructs the view in place. If the constructor throws, constructed
	/// stays false and the finally block releases the memory through CObject's operator delete. If
	/// the allocation returns null, null is returned and no constructor runs.
	/// </summary>
	internal static CObject* CreateBaseViewObject () {
		CNP__View* memory = (CNP__View*) @new (212u);
		bool constructed = false;
		CNP__View* view;
		try {
			view = (memory != null) ? CNP__View_CNP__View (memory) : null;
			constructed = true;
		} finally {
			if (!constructed) {
				___CxxCallUnwindDelDtor ((delegate*<void*, void>) &CObject_operator_delete, memory);
			}
		}
		return (CObject*) view;
	}

	internal static CRuntimeClass* GetBaseViewClass () {
		return CNP__View_GetThisClass ();
	}

	internal static AFX_MSGMAP* GetBaseViewMessageMap (CNP__View* view) {
		return CNP__View_GetThisMessageMap ();
	}

	/// <summary>
	/// Offset 88 holds a GCHandle to a Type; only a parameterless constructor is used, and false is
	/// returned if the type has none. The new palette is loaded and its selection is set. If the
	/// last-state file exists it is read; otherwise the state is written and the file at that path
	/// is then deleted.
	/// </summary>
	internal static bool CreatePaletteControl (CNP__View* view) {
		GCHandle typeHandle = GCHandle.FromIntPtr (new IntPtr (*(int*) ((byte*) view + 88)));
		ConstructorInfo constructor = ((Type) typeHandle.Target).GetConstructor (new Type [0]);
		if (constructor != null) {
			Palette_UserControl palette = (Palette_UserControl) constructor.Invoke (new object [0]);
			palette.Palette_UserControl_Load (false);
			palette.SetActualSelectedItemToUC ();
			string lastStateFileName = palette.GetLastStateFileName (null);
			if (File.Exists (lastStateFileName)) {
				palette.Read_LastState ();
			} else {
				palette.Write_LastState ();
				File.Delete (lastStateFileName);
			}
			return true;
		}
		return false;
	}

	/// <summary>
	/// The cast throws if the view's control is not a Palette_UserControl.
	/// </summary>
	internal static void ClosePaletteControl (CNP__View* view) {
		Control control = GetViewControl ((Mfc.CWinFormsView*) view);
		((Palette_UserControl) control).Palette_UserControl_Close ();
	}

	internal static void EnablePaletteControl (CNP__View* view, bool enable) {
		Control control = GetViewControl ((Mfc.CWinFormsView*) view);
		((Palette_UserControl) control).EnableControl (enable);
	}

	/// <summary>
	/// Passes along the document pointer at offset 84, the same offset GetDocument reads for the
	/// bending form view.
	/// </summary>
	internal static void OnBaseViewEvent (CNP__View* view, object sender, EventArgs e) {
		egk (view, *(CDocument**) ((byte*) view + 84));
	}

	#endregion


	#region Bending form view

	internal static CNP_FFBew2000_Doc* GetDocument (CNP_FFBew2000_View* view) {
		return *(CNP_FFBew2000_Doc**) ((byte*) view + 84);
	}

	/// <summary>
	/// Same guarded construction as CreateBaseViewObject, with a 328-byte allocation.
	/// </summary>
	internal static CObject* CreateViewObject () {
		CNP_FFBew2000_View* memory = (CNP_FFBew2000_View*) @new (328u);
		bool constructed = false;
		CNP_FFBew2000_View* view;
		try {
			view = (memory != null) ? CNP_FFBew2000_View_CNP_FFBew2000_View (memory) : null;
			constructed = true;
		} finally {
			if (!constructed) {
				___CxxCallUnwindDelDtor ((delegate*<void*, void>) &CObject_operator_delete, memory);
			}
		}
		return (CObject*) view;
	}

	static NP_FFBew2000_UC GetUserControl (CNP_FFBew2000_View* view) {
		return (NP_FFBew2000_UC) GetViewControl ((Mfc.CWinFormsView*) view);
	}

	/// <summary>
	/// Goes from the view to the user control to DLG_Ctrl.DataClass; the cast throws if the data
	/// class is a different type.
	/// </summary>
	internal static PG_FFBew2000_Data GetDialogData (CNP_FFBew2000_View* view) {
		Palette_UserControl palette = GetUserControl (view);
		return (PG_FFBew2000_Data) palette.DLG_Ctrl.DataClass;
	}

	/// <summary>
	/// Returns 0 when the data or its tabs are null; SetPositionNumber below makes no such check.
	/// </summary>
	internal static int GetPositionNumber (CNP_FFBew2000_View* view) {
		PG_FFBew2000_Data data = GetDialogData (view);
		if (data != null && data.FFBew2000Tabs != null) {
			return data.FFBew2000Tabs.Position [0].Positionsnummer;
		}
		return 0;
	}

	internal static void SetPositionNumber (CNP_FFBew2000_View* view, int positionNumber) {
		GetDialogData (view).FFBew2000Tabs.Position [0].Positionsnummer = positionNumber;
	}

	/// <summary>
	/// Copies the flag byte at offset 248 and the factor double at offset 256 into the first
	/// position. The selected property grid is then refreshed so the new values are shown.
	/// </summary>
	internal static void TransferRunningMeterToDialog (CNP_FFBew2000_View* view) {
		GetDialogData (view).FFBew2000Tabs.Position [0].lfdm = *((byte*) view + 248) != 0;
		GetDialogData (view).FFBew2000Tabs.Position [0].lfdmLangeFaktor = *(double*) ((byte*) view + 256);
		Palette_UserControl palette = GetUserControl (view);
		palette.Palette_Ctrl.PGTab_Panel.SelectedPGCtrl ().PropGrid.Refresh ();
	}

	/// <summary>
	/// Compares by magnitude. For example, Hakenwinkel 0.0005 gives 1, 2000000 or -2000000 gives 2,
	/// and 90 gives 0.
	/// </summary>
	internal static int GetHookAngleType (CNP_FFBew2000_View* view) {
		PG_FFBew2000_Data data = GetDialogData (view);
		if (Math.Abs (data.Hakenwinkel) < 0.001) {
			return 1;
		}
		if (Math.Abs (data.Hakenwinkel) > 1.999999999e+06) {
			return 2;
		}
		return 0;
	}

	internal static void SetStartLegLength (CNP_FFBew2000_View* view, double startLegLength) {
		((PG_AnchoringLength_Data) GetDialogData (view).Anfangsschenkel).length = startLegLength;
	}

	internal static void SetEndLegLength (CNP_FFBew2000_View* view, double endLegLength) {
		((PG_AnchoringLength_Data) GetDialogData (view).Endschenkel).length = endLegLength;
	}

	internal static double GetStartLegLength (CNP_FFBew2000_View* view) {
		return ((PG_AnchoringLength_Data) GetDialogData (view).Anfangsschenkel).length;
	}

	/// <summary>
	/// Reads the same Anfangsschenkel length as GetStartLegLength.
	/// </summary>
	internal static double GetFirstLegLength (CNP_FFBew2000_View* view) {
		return ((PG_AnchoringLength_Data) GetDialogData (view).Anfangsschenkel).length;
	}

	internal static double GetEndLegLength (CNP_FFBew2000_View* view) {
		return ((PG_AnchoringLength_Data) GetDialogData (view).Endschenkel).length;
	}

	/// <summary>
	/// Returns 0 when FFBewehrung equals "Frei"; otherwise the first position is read as
	/// PG_BewExpForm_Data.
	/// </summary>
	internal static double GetBarLength (CNP_FFBew2000_View* view) {
		if (GetDialogData (view).FFBewehrung != "Frei") {
			return (GetDialogData (view).FFBew2000Tabs.Position [0] as PG_BewExpForm_Data).Eisenlange;
		}
		return 0d;
	}

	internal static int ControlOverlapLength (CNP_FFBew2000_View* view, double length) {
		return GetDialogData (view).ControlOverlapLength (length);
	}

	internal static int GetBarLayer (CNP_FFBew2000_View* view) {
		return GetDialogData (view).Eisenlage;
	}

	/// <summary>
	/// Walks Position and PositionExtended by the same index, so PositionExtended needs at least as
	/// many entries as Position. Every handler is removed before it is added, so a repeat call with
	/// the same proxy target leaves one subscription rather than two.
	/// </summary>
	internal static void RegisterPositionEvents (CNP_FFBew2000_View* view) {
		PG_FFBew2000Tabs tabs = GetDialogData (view).FFBew2000Tabs;
		// The delegate proxy map is embedded in the view at offset 316; RegisterDialogEvents uses
		// the same offset.
		DelegateMap* delegates = (DelegateMap*) ((byte*) view + 316);
		for (int i = 0; i < tabs.Position.Length; i++) {
			PG_DynamicBaseClass position = tabs.Position [i];
			position.ChangeValueInPG -= new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);
			position.ChangeValueInPG += new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);
			PG_DynamicBaseClass positionExtended = tabs.PositionExtended [i];
			positionExtended.ChangeValueInPG -= new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);
			positionExtended.ChangeValueInPG += new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);

			// Positions that are not "Frei" only get the mark-number hook. Free-form positions
			// also get hooks on their Schenkel, including the two Aufbiegung dialog events, and on
			// their Ecke.
			if (GetDialogData (view).FFBewehrung != "Frei") {
				PG_BewExpForm_Data expForm = tabs.Position [i] as PG_BewExpForm_Data;
				expForm.InfoIfMarkNumberExist_DlgData -= new InfoIfMarkNumberExist_DlgData_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).InfoIfMarkNumberExist_DlgData);
				expForm.InfoIfMarkNumberExist_DlgData += new InfoIfMarkNumberExist_DlgData_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).InfoIfMarkNumberExist_DlgData);
			} else {
				PG_BewFreieForm_Data freeForm = tabs.Position [i] as PG_BewFreieForm_Data;
				freeForm.InfoIfMarkNumberExist_DlgData -= new InfoIfMarkNumberExist_DlgData_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).InfoIfMarkNumberExist_DlgData);
				freeForm.InfoIfMarkNumberExist_DlgData += new InfoIfMarkNumberExist_DlgData_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).InfoIfMarkNumberExist_DlgData);

				PG_DynamicBaseClass leg = freeForm.Schenkel;
				leg.ChangeValueInPG -= new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);
				leg.ChangeValueInPG += new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);
				freeForm.Schenkel.InitializeAufbiegungDlgEvent -= new InitializeForSchenkel_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).InitializeAufbiegungDlg);
				freeForm.Schenkel.InitializeAufbiegungDlgEvent += new InitializeForSchenkel_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).InitializeAufbiegungDlg);
				freeForm.Schenkel.AufbiegungDlgForSchenkelEvent -= new AufbiegungDlgForSchenkel_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).AufbiegungDlgBerueksichtigen);
				freeForm.Schenkel.AufbiegungDlgForSchenkelEvent += new AufbiegungDlgForSchenkel_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).AufbiegungDlgBerueksichtigen);

				PG_DynamicBaseClass corner = freeForm.Ecke;
				corner.ChangeValueInPG -= new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);
				corner.ChangeValueInPG += new ChangeValueInPGDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).ChangeValueInPG);
			}
		}
	}

	/// <summary>
	/// Handlers are only added, never removed first, so every call subscribes all six events again.
	/// </summary>
	internal static void RegisterDialogEvents (CNP_FFBew2000_View* view) {
		NP_FFBew2000_UC userControl = GetUserControl (view);
		Palette_UserControl palette = userControl;
		DelegateMap* delegates = (DelegateMap*) ((byte*) view + 316);
		palette.DLG_Ctrl.UpdateNOIObject_DlgData += new UpdateNOIObject_DlgData_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).UpdateNOIObject_DlgData);
		userControl.SetBendingformToInputFunktion += new SetBendingformToInputFunktionDelegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).SetBendingformToInputFunktion);
		userControl.InfoAboutModificationsTyp_DlgData += new InfoAboutModificationsTyp_DlgData_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).InfoAboutModificationsTyp_DlgData);
		palette.DLG_Ctrl.UpdateAllActiveElementInGraphic_DlgData += new UpdateAllActiveElementInGraphic_DlgData_Delegate (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).UpdateAllActiveElementInGraphic_DlgData);
		palette.MainSelectionChanged += new EventHandler (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).OnMainSelectionChanged);
		palette.OptionenButtonPush += new EventHandler (CNP_FFBew2000_View_GetDelegateProxy (delegates, view).OnOptionenButtonPush);
	}

	internal static void InitializeView (CNP_FFBew2000_View* view) {
	}

	/// <summary>
	/// Calls cmp with 0 after cng only when the int at offset 216 equals 1.
	/// </summary>
	internal static void OnSelectionChanged (CNP_FFBew2000_View* view, object sender, EventArgs e) {
		cng (view);
		if (*(int*) ((byte*) view + 216) == 1) {
			cmp (view, 0);
		}
	}

	/// <summary>
	/// The offset 216 value is read again after the optional cmp call, so CreatModificationModus
	/// reflects any change cmp made to it.
	/// </summary>
	internal static void OnInfoAboutModificationsTyp (CNP_FFBew2000_View* view, object sender, InfoAboutModificationsTyp_DlgData_EventArgs e) {
		if (e.EndCreatModificationModus && *(int*) ((byte*) view + 216) == 1) {
			cmp (view, 0);
		}
		if (*(int*) ((byte*) view + 216) == 1) e.CreatModificationModus = true; else e.CreatModificationModus = false;
	}

	internal static void OnUpdateAllActiveElementInGraphic (CNP_FFBew2000_View* view, object sender, EventArgs e) {
		Palette_UserControl palette = GetUserControl (view);
		palette.DLG_Ctrl.InitAllActiveValueInGraphic ();
	}

	internal static void UpdateFromNoi (CNP_FFBew2000_View* view) {
	}

	/// <summary>
	/// Keeps the wrapper's datum plane and the first position's Projektion in step. -3 maps to ZY,
	/// -2 to ZX, -1 to YX, 2 to XZ, 3 to YZ, and 1 and any other value, such as 0 or 7, map to XY.
	/// </summary>
	internal static void SetDatumPlane (CNP_FFBew2000_View* view, int plane) {
		CNP_FFBew2000_Doc* doc = GetDocument (view);
		switch (plane) {
			case -3:
				CNP_FFBew2000_NOI_Wrapper_SetDatumPlane (GetNoiWrapper (doc), CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.ZY);
				GetDialogData (view).FFBew2000Tabs.Position [0].Projektion = Projektion.ZY;
				break;
			case -2:
				CNP_FFBew2000_NOI_Wrapper_SetDatumPlane (GetNoiWrapper (doc), CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.ZX);
				GetDialogData (view).FFBew2000Tabs.Position [0].Projektion = Projektion.ZX;
				break;
			case -1:
				CNP_FFBew2000_NOI_Wrapper_SetDatumPlane (GetNoiWrapper (doc), CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.YX);
				GetDialogData (view).FFBew2000Tabs.Position [0].Projektion = Projektion.YX;
				break;
			case 2:
				CNP_FFBew2000_NOI_Wrapper_SetDatumPlane (GetNoiWrapper (doc), CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.XZ);
				GetDialogData (view).FFBew2000Tabs.Position [0].Projektion = Projektion.XZ;
				break;
			case 3:
				CNP_FFBew2000_NOI_Wrapper_SetDatumPlane (GetNoiWrapper (doc), CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.YZ);
				GetDialogData (view).FFBew2000Tabs.Position [0].Projektion = Projektion.YZ;
				break;
			case 1:
			default:
				CNP_FFBew2000_NOI_Wrapper_SetDatumPlane (GetNoiWrapper (doc), CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.XY);
				GetDialogData (view).FFBew2000Tabs.Position [0].Projektion = Projektion.XY;
				break;
		}
		// After the plane is set, the wrapper gets either fip or fio, chosen by whether
		// irstwg_C_(417) returns zero.
		if (irstwg_C_ (417) == 0) {
			fip (GetNoiWrapper (doc));
		} else {
			fio (GetNoiWrapper (doc));
		}
	}

	#endregion
}

#pragma warning restore 1591
