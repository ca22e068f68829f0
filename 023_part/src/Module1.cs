/*
 * Connects native MFC-style views to hosted WinForms user controls. A view or palette control
 * stores a pointer to a control site. The site stores a GCHandle whose target is an events helper
 * holding the managed control, and GetControlFromHost follows that chain so the view methods can
 * cast and call the control. Other helpers keep GCHandles as 32-bit integers inside native
 * structs: they allocate on construct, retarget on assign and free on destruct. The
 * reference-counted pointer helpers AddRef a new target before they Release the old one. The
 * vector helpers keep first, last and end pointers at offsets 4, 8 and 12 over four-byte elements.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;


internal partial class Module1
{

	/// <summary>
	/// Reads the 32-bit GCHandle stored 240 bytes into the site, casts its target to the events
	/// helper and takes m_pControl. If the handle's target or the control is null, it raises
	/// AfxThrowInvalidArgException instead of returning null.
	/// </summary>
	internal static unsafe System.Windows.Forms.Control GetControlFromHost(Microsoft.VisualC.MFC.CWinFormsControlSite* pControlSite)
	{
		System.Windows.Forms.Control ctrl;
		{
			// Obtain a handle to the target object
			System.IntPtr hTarget = new System.IntPtr(*(int*)((nint)pControlSite + 240));
			GCHandle h = ((GCHandle)(hTarget));
			ctrl = ((Microsoft.VisualC.MFC.CWinFormsEventsHelper)(h.Target)).m_pControl;
		}
		// The same slot is read a second time, and this handle's target is the one the null test
		// checks.
		System.IntPtr handle; // Obtain a handle to the target object
		handle = new System.IntPtr(*(int*)((nint)pControlSite + 240));
		GCHandle gch = (GCHandle)handle;
		if ((gch.Target == null) || (ctrl == null))
		{
			AfxThrowInvalidArgException();
		}

		return ctrl;
	}

	/// <summary>
	/// Passes the palette control's own address on as a CWnd, so CWnd_OnWndMsg works on the same
	/// object.
	/// </summary>
	internal static unsafe void ThunkBuilder_Microsoft_VisualC_MFC_CWinForms_OnWndMsg_Thunk(Microsoft.VisualC.MFC.CWinFormsPaletteControl* this_)
	{
		CWnd_OnWndMsg((CWnd*)this_);
	}

	/// <summary>
	/// Treats the 32-bit value 172 bytes into the view as its control site. A zero slot gives null
	/// with no exception, while a non-zero slot goes through GetControlFromHost and can throw.
	/// </summary>
	internal static unsafe System.Windows.Forms.Control CWinFormsView_GetControl(Microsoft.VisualC.MFC.CWinFormsView* this_)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		return ctrl;
	}

	/// <summary>
	/// Allocates 212 bytes and runs the view constructor on them. creation_succeeded becomes true
	/// only after the constructor returns, so if the constructor throws, the finally block frees
	/// the raw memory with operator_delete. A null allocation skips the constructor and returns
	/// null.
	/// </summary>
	internal static unsafe CObject* CNP__View_CreateObject()
	{
		CNP__View* local_this = (CNP__View*)operator_new(212u);
		bool creation_succeeded = false;
		CNP__View* result;
		try
		{
			if (local_this != null)
				result = CNP__View_CNP__View(local_this);
			else
				result = null;
			creation_succeeded = true;
		}
		finally
		{
			if (!creation_succeeded)
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&operator_delete), (void*)local_this);
		}
		return (CObject*)result;
	}

	/// <summary>
	/// Ignores any instance and returns the class-level runtime class.
	/// </summary>
	internal static unsafe CRuntimeClass* my_GetRuntimeClass()
	{
		return CNP__View_GetThisClass();
	}

	/// <summary>
	/// this_ is unused, so every view gets the same class-level message map.
	/// </summary>
	internal static unsafe AFX_MSGMAP* my_GetMessageMap(CNP__View* this_)
	{
		return CNP__View_GetThisMessageMap();
	}

	/// <summary>
	/// The GCHandle 88 bytes into the view holds a System.Type. GetConstructor with an empty type
	/// array finds its public parameterless constructor. If there is none, the method returns false
	/// and creates nothing. Otherwise it builds an instance and casts it to Palette_UserControl,
	/// which throws InvalidCastException for any other type. It then loads it, syncs the selected
	/// item and restores or writes the last-state file, and returns true.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool CNP__View_OnCreate(CNP__View* this_)
	{
		System.Type DLG_Type;
		ConstructorInfo DLG_Constructor;
		{
			System.IntPtr hTarget = new System.IntPtr(*(int*)((nint)this_ + 88));
			GCHandle handle = ((GCHandle)(hTarget));
			DLG_Type = ((System.Type)(handle.Target));
		}
		DLG_Constructor = DLG_Type.GetConstructor(new System.Type[0]);
		if ((object)DLG_Constructor != null)
		{
			Dormebex.DordaVik.UserControls.Palette_UserControl dlg = ((Dormebex.DordaVik.UserControls.Palette_UserControl)(DLG_Constructor.Invoke(new object[0])));
			dlg.Palette_UserControl_Load(false);
			dlg.SetActualSelectedItemToUC();
			// The path comes from the control itself, with a null argument.
			string filename = dlg.GetLastStateFileName((object)null);
			if (File.Exists(filename))
				dlg.Read_LastState();
			else
			{
				// When no state file exists, the current state is written and the file at that
				// path is then deleted.
				dlg.Write_LastState();
				File.Delete(filename);
			}
			return true;
		}
		return false;
	}


	/// <summary>
	/// Needs a non-zero site slot. Otherwise ctrl stays null and the close call throws
	/// NullReferenceException. The cast also requires the control to be a Palette_UserControl.
	/// </summary>
	internal static unsafe void CNP__View_OnClose(CNP__View* this_)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		((Dormebex.DordaVik.UserControls.Palette_UserControl)(object)ctrl).Palette_UserControl_Close();
	}

	/// <summary>
	/// Same lookup as OnClose, forwarding the flag to the control's EnableControl. A zero site slot
	/// or a control of another type throws.
	/// </summary>
	internal static unsafe void CNP__View_EnableControl(CNP__View* this_, [MarshalAs(UnmanagedType.U1)] bool enable)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		((Dormebex.DordaVik.UserControls.Palette_UserControl)(object)ctrl).EnableControl(enable);
	}

	/// <summary>
	/// sender and e are ignored. The 32-bit value 84 bytes into the view, the slot the GetDocument
	/// helpers read, is passed on to NotifyPaletteStartStop.
	/// </summary>
	internal static unsafe void CNP__View_OnPaletteStartStop(CNP__View* this_, object sender, EventArgs e)
	{
		CNP__View_NotifyPaletteStartStop(this_, *(int*)((nint)this_ + 84));
	}

	/// <summary>
	/// Reads the document pointer from offset 84, the same slot my_GetDocument reads through a
	/// CView.
	/// </summary>
	internal static unsafe CNPCAR_Doc* CNPCAR_View_GetDocument(CNPCAR_View* this_)
	{
		return (CNPCAR_Doc*)*(int*)((nint)this_ + 84);
	}

	/// <summary>
	/// Same allocate, construct and unwind pattern as CNP__View_CreateObject, but with 256 bytes
	/// for this view.
	/// </summary>
	internal static unsafe CObject* CNPCAR_View_CreateObject()
	{
		CNPCAR_View* local_this = (CNPCAR_View*)operator_new(256u);
		bool creation_succeeded = false;
		CNPCAR_View* result;
		try
		{
			if (local_this != null)
				result = CNPCAR_View_CNPCAR_View(local_this);
			else
				result = null;
			creation_succeeded = true;
		}
		finally
		{
			if (!creation_succeeded)
				___CxxCallUnwindDelDtor((delegate*<void*, void>)(&operator_delete), (void*)local_this);
		}
		return (CObject*)result;
	}

	/// <summary>
	/// Window creation is handed unchanged to CPalette_CircAreaReinf_Create, with the view
	/// reinterpreted as a CWinFormsView.
	/// </summary>
	internal static unsafe int CNPCAR_View_Create(CNPCAR_View* this_, sbyte* lpszClassName, sbyte* lpszWindowName, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, uint nID, CCreateContext* pContext)
	{
		return CPalette_CircAreaReinf_Create((Microsoft.VisualC.MFC.CWinFormsView*)this_, lpszClassName, lpszWindowName, dwStyle, rect, pParentWnd, nID, pContext);
	}

	/// <summary>
	/// Configures the hosted property control and wires its events to this view. The runtime-class
	/// test compares pointers only, so at most one of CircAreaActive or SpiralActive is set, and
	/// any other class leaves both flags as they were. Each call adds the three handlers again,
	/// because += on an event does not drop duplicates.
	/// </summary>
	internal static unsafe void CNPCAR_View_InitDialog(CNPCAR_View* this_, [MarshalAs(UnmanagedType.U1)] bool modifyState, CNOI_RuntimeClass* pRC)
	{
		Dormebex.CircAreaReinf.NP_CircAreaPropUC pPropUC;
		msclr.delegate_map.@internal.DelegateProxyFactory_CarView* delegateMap;
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		pPropUC = ((Dormebex.CircAreaReinf.NP_CircAreaPropUC)(object)ctrl);
		pPropUC.ModifyState = modifyState;
		if (modifyState == true)
		{
			if ((nint)pRC == (nint)CNOI_ENG_CircularAreaReinfStyle_GetRuntimeClass())
				pPropUC.CircAreaActive = true;
			else if ((nint)pRC == (nint)CNOI_ENG_SpiralStyle_GetRuntimeClass())
				pPropUC.SpiralActive = true;
		}

		// The delegate map sits 212 bytes into the view. GetDelegateProxy creates its proxy on
		// first use, so all three subscriptions below bind to one proxy object.
		delegateMap = (msclr.delegate_map.@internal.DelegateProxyFactory_CarView*)((nint)this_ + 212);
		pPropUC.ValueChangedEvent += new Dormebex.CircAreaReinf.ValueChangedEventHandler(CNPCAR_View_GetDelegateProxy(delegateMap, this_).DLG_ValueChanged);
		pPropUC.GetStartMarkNumber += new Dormebex.CircAreaReinf.GetStartMarkNumberHandler(CNPCAR_View_GetDelegateProxy(delegateMap, this_).GetStartMarkNumber);
		((Dormebex.DordaVik.UserControls.Palette_UserControl)pPropUC).DLG_Ctrl.UpdateAllActiveElementInGraphic_DlgData += new Dormebex.Delegates.UpdateAllActiveElementInGraphic_DlgData_Delegate(CNPCAR_View_GetDelegateProxy(delegateMap, this_).UpdateAllActiveElementInGraphic_DlgData);
		// Update runs with NotificationDisabled set, and the flag is cleared again afterward.
		pPropUC.NotificationDisabled = true;
		CNP__View_Update((CNP__View*)this_, false);
		pPropUC.NotificationDisabled = false;
		*(bool*)((nint)this_ + 248) = modifyState;
	}

	/// <summary>
	/// Suspends layout, resumes it and refreshes, fetching the control anew for each step.
	/// ResumeLayout with no argument performs any pending layout before Refresh invalidates and
	/// repaints. A zero site slot leaves the control null, and the first call throws.
	/// </summary>
	internal static unsafe void CNPCAR_View_OnUpdate(CNPCAR_View* this_)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* suspendSite = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control suspendCtrl = null;
		if (suspendSite != null)
			suspendCtrl = GetControlFromHost(suspendSite);
		suspendCtrl.SuspendLayout();

		Microsoft.VisualC.MFC.CWinFormsControlSite* resumeSite = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control resumeCtrl = null;
		if (resumeSite != null)
			resumeCtrl = GetControlFromHost(resumeSite);
		resumeCtrl.ResumeLayout();

		Microsoft.VisualC.MFC.CWinFormsControlSite* refreshSite = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control refreshCtrl = null;
		if (refreshSite != null)
			refreshCtrl = GetControlFromHost(refreshSite);
		refreshCtrl.Refresh();
	}

	/// <summary>
	/// The double cast requires the control to be an NP_CircAreaPropUC, and Close is then called
	/// through its Palette_UserControl type.
	/// </summary>
	internal static unsafe void CNPCAR_View_OnDestroy(CNPCAR_View* this_)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		((Dormebex.DordaVik.UserControls.Palette_UserControl)(Dormebex.CircAreaReinf.NP_CircAreaPropUC)(object)ctrl).Palette_UserControl_Close();
	}

	/// <summary>
	/// The event arguments are unused. The call initialises the graphic's active values through the
	/// control's DLG_Ctrl.
	/// </summary>
	internal static unsafe void CNPCAR_View_OnInitialUpdate(CNPCAR_View* this_, object sender, EventArgs e)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		((Dormebex.DordaVik.UserControls.Palette_UserControl)(Dormebex.CircAreaReinf.NP_CircAreaPropUC)(object)ctrl).DLG_Ctrl.InitAllActiveValueInGraphic();
	}

	/// <summary>
	/// Forwards the length to the property control. A non-matching control type or a zero site slot
	/// throws.
	/// </summary>
	internal static unsafe void CNPCAR_View_SetGeometryLength(CNPCAR_View* this_, double Length)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		((Dormebex.CircAreaReinf.NP_CircAreaPropUC)(object)ctrl).SetGeometryLength(Length);
	}

	/// <summary>
	/// The two flags are tested independently. With both set, the circular-area object is created
	/// before the spiral; with neither set, nothing is created.
	/// </summary>
	internal static unsafe void CNPCAR_View_FinishTheCAR_LinesAtsCurrCompPath(CNPCAR_View* this_, CNP_NoiObjectCreationWrapper* ObjCreator)
	{
		Dormebex.CircAreaReinf.NP_CircAreaPropUC pPropUC;
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 172);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		pPropUC = ((Dormebex.CircAreaReinf.NP_CircAreaPropUC)(object)ctrl);
		if (pPropUC.CircAreaActive)
			CNP_NoiObjectCreationWrapper_CreateCAR(ObjCreator);
		if (pPropUC.SpiralActive)
			CNP_NoiObjectCreationWrapper_CreateSpiral(ObjCreator);
	}

	/// <summary>
	/// The first 32 bits of the struct are a GCHandle. A null target returns null, and a target of
	/// another type throws InvalidCastException.
	/// </summary>
	internal static unsafe Microsoft.VisualC.MFC.CWinFormsEventsHelper CNP__View_GetEventsHelper(EventsHelperHandle* this_)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle handle = ((GCHandle)(hTarget));
		return (Microsoft.VisualC.MFC.CWinFormsEventsHelper)handle.Target;
	}

	/// <summary>
	/// Identical to CNP__View_GetEventsHelper, typed for the CAR view.
	/// </summary>
	internal static unsafe Microsoft.VisualC.MFC.CWinFormsEventsHelper CNPCAR_View_GetEventsHelper(EventsHelperHandle* this_)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle handle = ((GCHandle)(hTarget));
		return (Microsoft.VisualC.MFC.CWinFormsEventsHelper)handle.Target;
	}

	/// <summary>
	/// GCHandle.Alloc with no type gives a normal handle, which keeps t alive until
	/// TypeHandle_Destruct frees it. The handle value is stored truncated to 32 bits in the
	/// struct's first field.
	/// </summary>
	internal static unsafe TypeHandle* TypeHandle_Construct(TypeHandle* this_, System.Type t)
	{
		{
			System.IntPtr handle = (System.IntPtr)GCHandle.Alloc((object)t);
			*(int*)this_ = (int)handle.ToPointer();
		}
		return this_;
	}

	/// <summary>
	/// Frees the handle and zeroes the slot. A second call would convert a zero IntPtr to a
	/// GCHandle, which throws InvalidOperationException, so each Construct pairs with exactly one
	/// Destruct.
	/// </summary>
	[DebuggerStepThrough]
	internal static unsafe void TypeHandle_Destruct(TypeHandle* this_)
	{
		{
			System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
			GCHandle h = ((GCHandle)(hTarget));
			h.Free();
		}
		*(int*)this_ = 0;
	}

	/// <summary>
	/// Retargets the existing handle instead of allocating a new one, so the stored 32-bit value
	/// does not change.
	/// </summary>
	[DebuggerStepThrough]
	internal static unsafe TypeHandle* TypeHandle_Assign(TypeHandle* this_, System.Type t)
	{
		{
			System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
			GCHandle h = ((GCHandle)(hTarget));
			h.Target = (object)t;
		}
		return this_;
	}

	internal static unsafe System.Type TypeHandle_GetTarget(TypeHandle* this_)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle h = ((GCHandle)(hTarget));
		return (System.Type)h.Target;
	}

	/// <summary>
	/// Allocates a handle with a null target so the slot is valid before any delegate is assigned.
	/// </summary>
	[DebuggerStepThrough]
	internal static unsafe DelegateHandle* DelegateHandle_Construct(DelegateHandle* this_)
	{
		{
			System.IntPtr handle = (System.IntPtr)GCHandle.Alloc((object)null);
			*(int*)this_ = (int)handle.ToPointer();
		}
		return this_;
	}

	/// <summary>
	/// Same free-then-zero rule as TypeHandle_Destruct.
	/// </summary>
	[DebuggerStepThrough]
	internal static unsafe void DelegateHandle_Destruct(DelegateHandle* this_)
	{
		{
			System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
			GCHandle h = ((GCHandle)(hTarget));
			h.Free();
		}
		*(int*)this_ = 0;
	}

	/// <summary>
	/// The factory keeps its GCHandle at offset 4. The first call creates a proxy bound to
	/// pNativeTarget and stores it in the handle. Later calls return that same proxy even if they
	/// pass a different native target.
	/// </summary>
	internal static unsafe CNP__View.delegate_proxy_type CNP__View_GetDelegateProxy(msclr.delegate_map.@internal.DelegateProxyFactory_PaletteView* this_, CNP__View* pNativeTarget)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)((nint)this_ + 4));
		GCHandle handle = ((GCHandle)(hTarget));
		if (handle.Target == null)
		{
			CNP__View.delegate_proxy_type localNetDelegate = new CNP__View.delegate_proxy_type(pNativeTarget);
			handle.Target = (object)localNetDelegate;
		}
		return (CNP__View.delegate_proxy_type)handle.Target;
	}

	/// <summary>
	/// Releases the referenced object when the slot is non-zero. The slot is left unchanged, so
	/// each pointer must be destructed only once.
	/// </summary>
	internal static unsafe void ElementPtr_Destruct(ElementPtr* this_)
	{
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
	}

	/// <summary>
	/// Lazy single-proxy lookup like CNP__View_GetDelegateProxy, for the CAR view's delegate map.
	/// </summary>
	internal static unsafe CNPCAR_View.delegate_proxy_type CNPCAR_View_GetDelegateProxy(msclr.delegate_map.@internal.DelegateProxyFactory_CarView* this_, CNPCAR_View* pNativeTarget)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)((nint)this_ + 4));
		GCHandle handle = ((GCHandle)(hTarget));
		if (handle.Target == null)
		{
			CNPCAR_View.delegate_proxy_type localNetDelegate = new CNPCAR_View.delegate_proxy_type(pNativeTarget);
			handle.Target = (object)localNetDelegate;
		}
		return (CNPCAR_View.delegate_proxy_type)handle.Target;
	}

	/// <summary>
	/// Starts with a null-target handle, which ViewProxyHandle_Assign fills later.
	/// </summary>
	[DebuggerStepThrough]
	internal static unsafe ViewProxyHandle* ViewProxyHandle_Construct(ViewProxyHandle* this_)
	{
		{
			System.IntPtr handle = (System.IntPtr)GCHandle.Alloc((object)null);
			*(int*)this_ = (int)handle.ToPointer();
		}
		return this_;
	}

	[DebuggerStepThrough]
	internal static unsafe void ViewProxyHandle_Destruct(ViewProxyHandle* this_)
	{
		{
			System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
			GCHandle h = ((GCHandle)(hTarget));
			h.Free();
		}
		*(int*)this_ = 0;
	}

	[DebuggerStepThrough]
	internal static unsafe ViewProxyHandle* ViewProxyHandle_Assign(ViewProxyHandle* this_, CNP__View.delegate_proxy_type t)
	{
		{
			System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
			GCHandle h = ((GCHandle)(hTarget));
			h.Target = (object)t;
		}
		return this_;
	}

	internal static unsafe CNP__View.delegate_proxy_type ViewProxyHandle_GetTarget(ViewProxyHandle* this_)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle h = ((GCHandle)(hTarget));
		return (CNP__View.delegate_proxy_type)h.Target;
	}

	/// <summary>
	/// Returns exactly what ViewProxyHandle_GetTarget returns; both read the target without
	/// changing the handle.
	/// </summary>
	internal static unsafe CNP__View.delegate_proxy_type ViewProxyHandle_Dereference(ViewProxyHandle* this_)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle h = ((GCHandle)(hTarget));
		return (CNP__View.delegate_proxy_type)h.Target;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool ElementPtr_IsNull(ElementPtr* this_)
	{
		return *(int*)this_ == 0;
	}

	/// <summary>
	/// Same handle lifecycle as ViewProxyHandle, typed for the CAR view's proxy.
	/// </summary>
	[DebuggerStepThrough]
	internal static unsafe CarViewProxyHandle* CarViewProxyHandle_Construct(CarViewProxyHandle* this_)
	{
		{
			System.IntPtr handle = (System.IntPtr)GCHandle.Alloc((object)null);
			*(int*)this_ = (int)handle.ToPointer();
		}
		return this_;
	}

	[DebuggerStepThrough]
	internal static unsafe void CarViewProxyHandle_Destruct(CarViewProxyHandle* this_)
	{
		{
			System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
			GCHandle h = ((GCHandle)(hTarget));
			h.Free();
		}
		*(int*)this_ = 0;
	}

	[DebuggerStepThrough]
	internal static unsafe CarViewProxyHandle* CarViewProxyHandle_Assign(CarViewProxyHandle* this_, CNPCAR_View.delegate_proxy_type t)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle h = ((GCHandle)(hTarget));
		h.Target = (object)t;
		return this_;
	}

	internal static unsafe CNPCAR_View.delegate_proxy_type CarViewProxyHandle_GetTarget(CarViewProxyHandle* this_)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle h = ((GCHandle)(hTarget));
		return (CNPCAR_View.delegate_proxy_type)h.Target;
	}

	/// <summary>
	/// Same result as CarViewProxyHandle_GetTarget.
	/// </summary>
	internal static unsafe CNPCAR_View.delegate_proxy_type CarViewProxyHandle_Dereference(CarViewProxyHandle* this_)
	{
		System.IntPtr hTarget = new System.IntPtr(*(int*)this_);
		GCHandle h = ((GCHandle)(hTarget));
		return (CNPCAR_View.delegate_proxy_type)h.Target;
	}

	/// <summary>
	/// The palette control keeps its site pointer 80 bytes in, not at the views' offset of 172. A
	/// zero slot yields null.
	/// </summary>
	internal static unsafe System.Windows.Forms.Control CWinFormsPaletteControl_GetControl(Microsoft.VisualC.MFC.CWinFormsPaletteControl* this_)
	{
		Microsoft.VisualC.MFC.CWinFormsControlSite* site = (Microsoft.VisualC.MFC.CWinFormsControlSite*)*(int*)((nint)this_ + 80);
		System.Windows.Forms.Control ctrl = null;
		if (site != null)
			ctrl = GetControlFromHost(site);
		return ctrl;
	}

	/// <summary>
	/// Passes the 32-bit value 32 bytes into the CWnd to EnableWindow with 1. my_DisableWindow does
	/// the same with 0.
	/// </summary>
	internal static unsafe void my_EnableWindow(CWnd* this_)
	{
		EnableWindow(*(int*)((nint)this_ + 32), 1);
	}

	internal static unsafe void my_DisableWindow(CWnd* this_)
	{
		EnableWindow(*(int*)((nint)this_ + 32), 0);
	}

	/// <summary>
	/// Intentionally empty: no fields are exchanged for any CDataExchange pass.
	/// </summary>
	internal static unsafe void my_DataExchange(CWnd* this_, CDataExchange* pDX)
	{
	}

	/// <summary>
	/// The new element's index is the current count read at offset 8. With three elements,
	/// SetAtGrow is asked to write index 3, and 3 is returned.
	/// </summary>
	internal static unsafe int my_CObArray_Add(CObArray* this_, CObject* newElement)
	{
		int nIndex = *(int*)((nint)this_ + 8);
		my_CObArray_SetAtGrow(this_, nIndex, newElement);
		return nIndex;
	}

	/// <summary>
	/// Same offset-84 document slot as CNPCAR_View_GetDocument.
	/// </summary>
	internal static unsafe CDocument* my_GetDocument(CView* this_)
	{
		CDocument* pDocument = (CDocument*)*(int*)((nint)this_ + 84);
		return pDocument;
	}

	/// <summary>
	/// Forwards to the ANSI DispatchMessageA and returns its result.
	/// </summary>
	internal static unsafe int DispatchMessage(tagMSG* lpMsg)
	{
		return DispatchMessageA(lpMsg);
	}

	internal static unsafe void my_CObArray_RemoveAll(CObArray* this_)
	{
		// Sets the size to zero. The -1 is passed through as SetSize's second argument.
		my_CObArray_SetSize(this_, 0, -1);
	}

	/// <summary>
	/// Reads the same count field that my_CObArray_Add uses as its next index.
	/// </summary>
	internal static unsafe int my_CObArray_GetSize(CObArray* this_)
	{
		return *(int*)((nint)this_ + 8);
	}

	/// <summary>
	/// This and the IQualeTra members below ignore this_ and return fixed values: null strings,
	/// configuration and icon, zero style and dock height, and true for docking and double-click.
	/// </summary>
	internal static unsafe sbyte* IQualeTra_get_Name(IQualeTra* this_)
	{
		return null;
	}

	internal static unsafe IQualeTraConfiguration* IQualeTra_Get_INemPalConfig(IQualeTra* this_)
	{
		return null;
	}

	internal static unsafe sbyte* IQualeTra_get_DisplayText(IQualeTra* this_)
	{
		return null;
	}

	/// <summary>
	/// Writes width then height into the caller's buffer and returns that same buffer. The default
	/// size here is 0 by 0.
	/// </summary>
	internal static unsafe tagSIZE* IQualeTra_get_DefaultSize(IQualeTra* this_, tagSIZE* result)
	{
		*(int*)result = 0;
		*(int*)((nint)result + 4) = 0;
		return result;
	}

	/// <summary>
	/// The maximum size is 65535 in both directions.
	/// </summary>
	internal static unsafe tagSIZE* IQualeTra_get_MaximumSize(IQualeTra* this_, tagSIZE* result)
	{
		*(int*)result = 65535;
		*(int*)((nint)result + 4) = 65535;
		return result;
	}

	internal static unsafe int IQualeTra_get_MinimumDockHeight(IQualeTra* this_)
	{
		return 0;
	}

	internal static unsafe sbyte* IQualeTra_get_PaletteSectionName(IQualeTra* this_)
	{
		return null;
	}

	internal static unsafe uint IQualeTra_get_WindowStyle(IQualeTra* this_)
	{
		return 0u;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool IQualeTra_get_AllowDocking(IQualeTra* this_)
	{
		return true;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool IQualeTra_OnLeftMouseDoubleClick(IQualeTra* this_, PaletteDockType_t dType)
	{
		return true;
	}

	/// <summary>
	/// The dock state change is accepted and ignored.
	/// </summary>
	internal static unsafe void IQualeTra_PaletteDockStateChanged(IQualeTra* this_, [MarshalAs(UnmanagedType.U1)] bool isDocked)
	{

	}

	internal static unsafe HICON__* IQualeTra_GetElementBitmap(IQualeTra* this_)
	{
		return null;
	}

	/// <summary>
	/// Returns the fixed dock mode 3 for every instance.
	/// </summary>
	internal static unsafe PaletteDockType_t CPalette_WinFormsView_GetPaletteDockMode(CPalette_WinFormsView* this_)
	{
		return ((PaletteDockType_t)3);
	}

	/// <summary>
	/// The minimum frame size is 130 by 130, written width first.
	/// </summary>
	internal static unsafe tagSIZE* CPalette_WinFormsView_GetVCDockingMinFrameSize(CPalette_WinFormsView* this_, tagSIZE* result)
	{
		*(int*)result = 130;
		*(int*)((nint)result + 4) = 130;
		return result;
	}

	/// <summary>
	/// The icon handle at offset 16 is returned only when the byte at offset 12 is non-zero;
	/// otherwise the result is null.
	/// </summary>
	internal static unsafe HICON__* CPalette_WinFormsView_GetIcon(CPalette_WinFormsView* this_)
	{
		int hIcon = 0;
		if (*(byte*)((nint)this_ + 12) != 0)
			hIcon = *(int*)((nint)this_ + 16);
		return (HICON__*)hIcon;
	}

	/// <summary>
	/// Reports false and 1 below for every instance of this palette.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool CPalette_CircAreaReinf_IsOpenOnceOnly(CPalette_CircAreaReinf* this_)
	{
		return false;
	}

	internal static unsafe uint CPalette_CircAreaReinf_GetPaletteWindowStyle(CPalette_CircAreaReinf* this_)
	{
		return 1u;
	}

	/// <summary>
	/// Stores cx at offset 0 and cy at offset 4, then returns the same object for chaining.
	/// </summary>
	internal static unsafe CSize* my_CSizeConstrInit(CSize* this_, int initCX, int initCY)
	{
		{
			*(int*)this_ = initCX;
			*(int*)((nint)this_ + 4) = initCY;
		}
		return this_;
	}

	/// <summary>
	/// Stores left, top, right and bottom at offsets 0, 4, 8 and 12.
	/// </summary>
	internal static unsafe CRect* my_CRectConstrInit(CRect* this_, int l, int t, int r, int b)
	{
		{
			*(int*)this_ = l;
			*(int*)((nint)this_ + 4) = t;
			*(int*)((nint)this_ + 8) = r;
			*(int*)((nint)this_ + 12) = b;
		}
		return this_;
	}

	/// <summary>
	/// Only sets the byte at offset 4 to 1.
	/// </summary>
	internal static unsafe void CNP_NoiObjectCreator_my_constructorDLL_patch_methode(CNP_NoiObjectCreator* this_)
	{
		*(sbyte*)((nint)this_ + 4) = 1;
	}

	/// <summary>
	/// Returns the address 1404 bytes into the input object, not a copy. Assigning through it
	/// changes the object's own pointer.
	/// </summary>
	internal static unsafe EngViewPtr* CNPCAR_InputBase_get_modByIndex(CNPCAR_InputBase* this_)
	{
		return (EngViewPtr*)((nint)this_ + 1404);
	}

	/// <summary>
	/// Each of these three helpers hands the same address, viewed as a CBaseEnum, to the shared
	/// CBaseEnum delete helper.
	/// </summary>
	internal static unsafe void CNPCAR_ControlInput__classMODE_CONTOURINPUT___delete_code_helper_dtor(CNPCAR_ControlInput.classMODE_CONTOURINPUT* ptrPro)
	{
		CBaseEnum___delete_code_helper_dtor((CBaseEnum*)ptrPro);
	}

	internal static unsafe void CNPCAR_ControlInput__classMODE_AXISINPUT___delete_code_helper_dtor(CNPCAR_ControlInput.classMODE_AXISINPUT* ptrPro)
	{
		CBaseEnum___delete_code_helper_dtor((CBaseEnum*)ptrPro);
	}

	internal static unsafe void CNPCAR_ControlInput__classMODE_PREVIEW___delete_code_helper_dtor(CNPCAR_ControlInput.classMODE_PREVIEW* ptrPro)
	{
		CBaseEnum___delete_code_helper_dtor((CBaseEnum*)ptrPro);
	}

	/// <summary>
	/// Releases a non-zero target and leaves the slot as it is, like the other destruct helpers.
	/// </summary>
	internal static unsafe void ModeRefPtr_Destruct(ModeRefPtr* this_)
	{
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
	}

	/// <summary>
	/// Zeroes first, last and end and leaves offset 0 untouched. RefPtrVector_Buy hands the
	/// vector's own address to the allocator.
	/// </summary>
	internal static unsafe std.RefPtrVector* RefPtrVector_Construct(std.RefPtrVector* this_)
	{
		*(int*)((nint)this_ + 4) = 0;
		*(int*)((nint)this_ + 8) = 0;
		*(int*)((nint)this_ + 12) = 0;
		return this_;
	}

	/// <summary>
	/// All cleanup, including releasing each element, happens in RefPtrVector_Tidy.
	/// </summary>
	internal static unsafe void RefPtrVector_Destruct(std.RefPtrVector* this_)
	{
		RefPtrVector_Tidy(this_);
	}

	/// <summary>
	/// Stores the raw pointer and AddRefs it. A null pointer stores 0 with no reference-count call.
	/// </summary>
	internal static unsafe CircularAreaReinfStylePtr* CircularAreaReinfStylePtr_Construct(CircularAreaReinfStylePtr* this_, CNOI_ENG_CircularAreaReinfStyle* p)
	{
		*(int*)this_ = (int)p;
		if (p != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		return this_;
	}

	internal static unsafe EngViewPtr* EngViewPtr_Construct(EngViewPtr* this_, CNOI_ENG_View* p)
	{
		*(int*)this_ = (int)p;
		if (p != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		return this_;
	}

	internal static unsafe void EngViewPtr_Destruct(EngViewPtr* this_)
	{
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
	}

	/// <summary>
	/// The new target is AddRef'd before the old one is released, so assigning a pointer to an
	/// object it already holds cannot free it midway. Example: a count of 1 goes to 2 and back to
	/// 1, and the object stays alive.
	/// </summary>
	internal static unsafe EngViewPtr* EngViewPtr_Assign(EngViewPtr* this_, EngViewPtr* other)
	{
		CNOI_ENG_View* other_pRep = (CNOI_ENG_View*)*(int*)other;
		if (other_pRep != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
		*(int*)this_ = (int)other_pRep;
		return this_;
	}

	/// <summary>
	/// IsValid and IsNull test the same slot and always return opposite results.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool EngViewPtr_IsValid(EngViewPtr* this_)
	{
		return *(int*)this_ != 0;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool EngViewPtr_IsNull(EngViewPtr* this_)
	{
		return *(int*)this_ == 0;
	}

	internal static unsafe AssocViewPtr* AssocViewPtr_Construct(AssocViewPtr* this_, CNOI_BasisAssocView* p)
	{
		*(int*)this_ = (int)p;
		if (p != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		return this_;
	}

	internal static unsafe void AssocViewPtr_Destruct(AssocViewPtr* this_)
	{
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
	}

	/// <summary>
	/// Same AddRef-first assignment as EngViewPtr_Assign, for associated views.
	/// </summary>
	internal static unsafe AssocViewPtr* AssocViewPtr_Assign(AssocViewPtr* this_, AssocViewPtr* other)
	{
		CNOI_BasisAssocView* other_pRep = (CNOI_BasisAssocView*)*(int*)other;
		if (other_pRep != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
		*(int*)this_ = (int)other_pRep;
		return this_;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool AssocViewPtr_IsNull(AssocViewPtr* this_)
	{
		return *(int*)this_ == 0;
	}

	internal static unsafe PolyhedronPtr* PolyhedronPtr_Construct(PolyhedronPtr* this_, CNOI_BasisPolyhedron3D* p)
	{
		*(int*)this_ = (int)p;
		if (p != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		return this_;
	}

	/// <summary>
	/// Same AddRef-first assignment, for polyhedra.
	/// </summary>
	internal static unsafe PolyhedronPtr* PolyhedronPtr_Assign(PolyhedronPtr* this_, PolyhedronPtr* other)
	{
		CNOI_BasisPolyhedron3D* other_pRep = (CNOI_BasisPolyhedron3D*)*(int*)other;
		if (other_pRep != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
		*(int*)this_ = (int)other_pRep;
		return this_;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool PolyhedronPtr_IsValid(PolyhedronPtr* this_)
	{
		return *(int*)this_ != 0;
	}

	internal static unsafe GeoMatrixPtr* GeoMatrixPtr_Construct(GeoMatrixPtr* this_, CNOI_GeoMatrix_4x4* p)
	{
		*(int*)this_ = (int)p;
		if (p != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		return this_;
	}

	internal static unsafe GeoLine2DPtr* GeoLine2DPtr_Construct(GeoLine2DPtr* this_, CNOI_GeoLine2D* p)
	{
		*(int*)this_ = (int)p;
		if (p != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		return this_;
	}

	internal static unsafe void GeoLine2DPtr_Destruct(GeoLine2DPtr* this_)
	{
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
	}

	/// <summary>
	/// Releases a non-zero target and does not clear the slot.
	/// </summary>
	internal static unsafe void ObjectPtr_Destruct(ObjectPtr* this_)
	{
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
	}

	/// <summary>
	/// Same empty-state setup as RefPtrVector_Construct.
	/// </summary>
	internal static unsafe std.PointerVector* PointerVector_Construct(std.PointerVector* this_)
	{
		*(int*)((nint)this_ + 4) = 0;
		*(int*)((nint)this_ + 8) = 0;
		*(int*)((nint)this_ + 12) = 0;
		return this_;
	}

	internal static unsafe void PointerVector_Destruct(std.PointerVector* this_)
	{
		PointerVector_Tidy(this_);
	}

	/// <summary>
	/// Elements are four bytes wide, so the size is the byte span shifted right by 2. Example:
	/// first 1000 and last 1012 give 12 &gt;&gt; 2, which is 3. A zero first pointer means size 0.
	/// </summary>
	internal static unsafe uint PointerVector_Size(std.PointerVector* this_)
	{
		uint first = (uint)(*(int*)((nint)this_ + 4));
		int length;
		if (first == 0u)
			length = 0;
		else
			length = (*(int*)((nint)this_ + 8) - (int)first) >> 2;

		return (uint)length;
	}

	/// <summary>
	/// An index is in range only when storage exists and _Pos is below the size. Out of range,
	/// _invalid_parameter_noinfo is called. The address is computed as first plus _Pos times 4, so
	/// index 2 is first plus 8.
	/// </summary>
	internal static unsafe VectorItem* PointerVector_At(std.PointerVector* this_, uint _Pos)
	{
		uint first = (uint)(*(int*)((nint)this_ + 4));
		bool inRange = false;
		if (first != 0u)
		{
			int length = (*(int*)((nint)this_ + 8) - (int)first) >> 2;
			inRange = _Pos < (uint)length;
		}
		if (!inRange)
			_invalid_parameter_noinfo();
		return (VectorItem*)((int)(_Pos * 4u) + *(int*)((nint)this_ + 4));
	}

	internal static unsafe CircularAreaReinfPtr* CircularAreaReinfPtr_Construct(CircularAreaReinfPtr* this_, CNOI_ENG_CircularAreaReinf* p)
	{
		*(int*)this_ = (int)p;
		if (p != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)p);
		return this_;
	}

	/// <summary>
	/// AddRef-first assignment, as in EngViewPtr_Assign.
	/// </summary>
	internal static unsafe CircularAreaReinfPtr* CircularAreaReinfPtr_Assign(CircularAreaReinfPtr* this_, CircularAreaReinfPtr* other)
	{
		CNOI_ENG_CircularAreaReinf* other_pRep = (CNOI_ENG_CircularAreaReinf*)*(int*)other;
		if (other_pRep != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
		*(int*)this_ = (int)other_pRep;
		return this_;
	}

	internal static unsafe void BarsTangentialPlacementPtr_Destruct(BarsTangentialPlacementPtr* this_)
	{
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
	}

	/// <summary>
	/// The slot is zeroed first, so the release test finds 0 and releases nothing. The copy then
	/// takes its own reference to the other's target, and a null source stays null.
	/// </summary>
	[SpecialName]
	internal static unsafe BarsTangentialPlacementPtr* BarsTangentialPlacementPtr_CopyConstruct(BarsTangentialPlacementPtr* this_, BarsTangentialPlacementPtr* other)
	{
		*(int*)this_ = 0;
		CNOI_ENG_BarsTangentialPlacement* other_pRep = (CNOI_ENG_BarsTangentialPlacement*)*(int*)other;
		if (other_pRep != null)
		{
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
			uint address = (uint)(*(int*)this_);
			if (address != 0u)
				CNOI_BaseRefCount_Release(address);
		}
		*(int*)this_ = (int)other_pRep;
		return this_;
	}

	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool ModeRefPtr_IsNull(ModeRefPtr* this_)
	{
		return *(int*)this_ == 0;
	}

	/// <summary>
	/// Resets the three pointers. A zero capacity returns false without allocating. 1073741823 is
	/// the largest count whose byte size fits in 32 bits: 1073741823 times 4 is 4294967292.
	/// Example: capacity 5 at address 2000 sets first and last to 2000 and end to 2020, leaving the
	/// vector empty with room for 5.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool RefPtrVector_Buy(std.RefPtrVector* this_, uint _Capacity)
	{
		*(int*)((nint)this_ + 4) = 0;
		*(int*)((nint)this_ + 8) = 0;
		*(int*)((nint)this_ + 12) = 0;
		if (_Capacity == 0u)
			return false;
		if (1073741823u < _Capacity)
			RefPtrVector_ThrowLengthError();
		RefCountItem* first = RefPtrAllocator_Allocate((std.RefPtrAllocator*)this_, _Capacity);
		*(int*)((nint)this_ + 4) = (int)first;
		*(int*)((nint)this_ + 8) = (int)first;
		*(int*)((nint)this_ + 12) = (int)((int)_Capacity * 4 + (nint)first);
		return true;
	}

	/// <summary>
	/// Releases each non-null element from first up to last only, since slots between last and end
	/// hold nothing yet. It then deletes the buffer and zeroes all three pointers. With first zero,
	/// it only zeroes the fields.
	/// </summary>
	internal static unsafe void RefPtrVector_Tidy(std.RefPtrVector* this_)
	{
		uint first = (uint)(*(int*)((nint)this_ + 4));
		if (first != 0u)
		{
			RefCountItem* last = (RefCountItem*)*(int*)((nint)this_ + 8);
			RefCountItem* i = (RefCountItem*)first;
			if ((nint)i != (nint)last)
			{
				do
				{
					uint address = (uint)(*(int*)i);
					if (address != 0u)
						CNOI_BaseRefCount_Release(address);
					i = (RefCountItem*)((nint)i + 4);
				} while ((nint)i != (nint)last);
			}
			operator_delete((void*)*(int*)((nint)this_ + 4));
		}
		*(int*)((nint)this_ + 4) = 0;
		*(int*)((nint)this_ + 8) = 0;
		*(int*)((nint)this_ + 12) = 0;
	}

	/// <summary>
	/// Does nothing and returns the same pointer. The allocator constructors below do the same.
	/// </summary>
	internal static unsafe std.ContainerProxy* ContainerProxy_Construct(std.ContainerProxy* this_, std.RefPtrAllocator* _Al)
	{
		return this_;
	}

	internal static unsafe std.RefPtrAllocator* RefPtrAllocator_Construct(std.RefPtrAllocator* this_)
	{
		return this_;
	}

	[SpecialName]
	internal static unsafe std.RefPtrAllocator* RefPtrAllocator_CopyConstruct(std.RefPtrAllocator* this_, std.RefPtrAllocator* other)
	{
		return this_;
	}

	/// <summary>
	/// Same AddRef-before-Release order as EngViewPtr_Assign, but takes a raw pointer directly.
	/// </summary>
	internal static unsafe void EngViewPtr_AssignPointer(EngViewPtr* this_, CNOI_ENG_View* other_pRep)
	{
		if (other_pRep != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
		*(int*)this_ = (int)other_pRep;
	}

	/// <summary>
	/// Raw-pointer assignment with the same ordering, for associated views.
	/// </summary>
	internal static unsafe void AssocViewPtr_AssignPointer(AssocViewPtr* this_, CNOI_BasisAssocView* other_pRep)
	{
		if (other_pRep != null)
			CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
		uint address = (uint)(*(int*)this_);
		if (address != 0u)
			CNOI_BaseRefCount_Release(address);
		*(int*)this_ = (int)other_pRep;
	}

	/// <summary>
	/// True only when the stored pointer is zero.
	/// </summary>
	[return: MarshalAs(UnmanagedType.U1)]
	internal static unsafe bool ObjectPtr_IsNull(ObjectPtr* this_)
	{
		return *(int*)this_ == 0;
	}
}
