namespace Project
{
    using System;
    using System.Diagnostics;
    using System.IO;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using ATL;
    using boost;
    using Microsoft.VisualC;
    using Microsoft.VisualC.MFC;
    using msclr;
    using Dormebex.Delegates;
    using Dormebex.QualeTraDlg;
    using Dormebex.QualeTraDlg.Bt_Stuetze3;
    using Dormebex.DordaVik.UserControls;
    using std;

    internal partial class Module1
    {
        // Methods
        internal static unsafe void CWnd_EnableWindow(CWnd* self)
        {
            EnableWindow(*(((int*)(((IntPtr) 0x20) + ((int) self)))), 1);
        }

        internal static unsafe CDocument* CView_GetDocument(CView* self)
        {
            return *(((CDocument**)(((IntPtr) 0x54) + ((int) self))));
        }

        internal static unsafe uint CWinThread_ResumeThread(CWinThread* self)
        {
            return ResumeThread(*(((int*)(((IntPtr) 0x2c) + ((int) self)))));
        }

        internal static double abs(double _X)
        {
            return Math.Abs(_X);
        }

        internal static float pow(float _X, int _Y)
        {
            return _Pow_int(_X, _Y);
        }

        /// <summary>
        /// Moves ownership of the handle: the source is cleared before the target takes the value,
        /// so only one of them holds it afterward.
        /// </summary>
        [SpecialName]
        internal static unsafe CHandle* CHandle_CopyConstruct(CHandle* self, CHandle* h)
        {
            void* voidPtr = *(((void**)(((IntPtr) 0) + ((int) h))));
            *(((void**)(((IntPtr) 0) + ((int) h)))) = null;
            *(((void**)(((IntPtr) 0) + ((int) self)))) = voidPtr;
            return self;
        }

        internal static unsafe void CHandle_Attach(CHandle* self, void* h)
        {
            *(((void**)(((IntPtr) 0) + ((int) self)))) = h;
        }

        /// <summary>
        /// Detaches and returns the handle; the holder is left null and the caller becomes
        /// responsible for it.
        /// </summary>
        internal static unsafe void* CHandle_Detach(CHandle* self)
        {
            void* voidPtr = *(((void**)(((IntPtr) 0) + ((int) self))));
            *(((void**)(((IntPtr) 0) + ((int) self)))) = null;
            return voidPtr;
        }

        internal static unsafe CAtlReleaseManagedClassFactories* CAtlReleaseManagedClassFactories_Construct(CAtlReleaseManagedClassFactories* self)
        {
            return self;
        }

        internal unsafe static void cfx()
        {
            _atexit_m(cfy);
        }

        /// <summary>
        /// Ownership transfer for the registry key; the source key is cleared so the key is not
        /// closed twice.
        /// </summary>
        [SpecialName]
        internal static unsafe CRegKey* CRegKey_CopyConstruct(CRegKey* self, CRegKey* key)
        {
            HKEY__* keyPtr = *(((HKEY__**)(((IntPtr) 0) + ((int) key))));
            *(((HKEY__**)(((IntPtr) 0) + ((int) key)))) = null;
            *(((HKEY__**)(((IntPtr) 0) + ((int) self)))) = keyPtr;
            return self;
        }

        /// <summary>
        /// Detaches the key from the holder without closing it; the caller must close it.
        /// </summary>
        internal static unsafe HKEY__* CRegKey_Detach(CRegKey* self)
        {
            HKEY__* keyPtr = *(((HKEY__**)(((IntPtr) 0) + ((int) self))));
            *(((HKEY__**)(((IntPtr) 0) + ((int) self)))) = null;
            return keyPtr;
        }

        internal static unsafe void CRegKey_Attach(CRegKey* self, HKEY__* hKey)
        {
            *(((HKEY__**)(((IntPtr) 0) + ((int) self)))) = hKey;
        }

        internal static unsafe void CWinFormsView_OnDraw(CWinFormsView* self, CDC* dc)
        {
        }

        internal unsafe static void cgd(CWinFormsControlSite* self, object sender, EventArgs e)
        {
            eci((CWinFormsControlSite*) (((IntPtr) (-236)) + ((int) self)));
        }

        internal unsafe static void cge(CWinFormsControlSite* self, object sender, EventArgs e)
        {
            ear((COleControlSite*) (((IntPtr) (-236)) + ((int) self)));
        }

        /// <summary>
        /// Fetches the hosted WinForms control through the GCHandle kept in the control site; a
        /// null helper target or control raises an invalid-argument exception.
        /// </summary>
        internal static unsafe Control GetControlFromHost(CWinFormsControlSite* self)
        {
            Control m_pControl;
            IntPtr ptr = new IntPtr((long) *(((int*)(((IntPtr) 240) + ((int) self)))));
            GCHandle handle = (GCHandle) ptr;
            m_pControl = ((CWinFormsEventsHelper) handle.Target).m_pControl;
            IntPtr ptr2 = new IntPtr((long) *(((int*)(((IntPtr) 240) + ((int) self)))));
            GCHandle handle2 = (GCHandle) ptr2;
            if ((handle2.Target == null) || (m_pControl == null))
            {
                AfxThrowInvalidArgException();
            }
            return m_pControl;
        }

        internal static unsafe void ThunkBuilder_Microsoft_VisualC_MFC_CWinForms_OnWndMsg_Thunk(CWinFormsPaletteControl* self)
        {
            CWnd_OnWndMsg((CWnd*) self);
        }

        internal static unsafe Control CWinFormsView_GetControl(CWinFormsView* self)
        {
            CWinFormsControlSite* sitePtr = *(((CWinFormsControlSite**)(((IntPtr) 0xac) + ((int) self))));
            Control control = null;
            if (sitePtr != null)
            {
                control = GetControlFromHost(sitePtr);
            }
            return control;
        }

        internal static unsafe sbyte* logic_error_what(logic_error* self)
        {
            return string_c_str((StdString*) (((IntPtr) 12) + ((int) self)));
        }

        internal static unsafe sbyte* runtime_error_what(runtime_error* self)
        {
            return string_c_str((StdString*) (((IntPtr) 12) + ((int) self)));
        }

        /// <summary>
        /// Allocates the view and runs its constructor; if construction throws, the finally block
        /// frees the raw memory, and a failed allocation yields null.
        /// </summary>
        internal unsafe static CObject* CNP__View_CreateObject()
        {
            CNP__View* viewPtr = (CNP__View*) @new(0xd4);
            bool constructed = false;
            CNP__View* resultPtr;
            try
            {
                if (viewPtr != null)
                {
                    resultPtr = CNP__View_CNP__View(viewPtr);
                }
                else
                {
                    resultPtr = null;
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    ___CxxCallUnwindDelDtor(operator_delete, (void*) viewPtr);
                }
            }
            return (CObject*) resultPtr;
        }

        internal static unsafe CRuntimeClass* CNP__View_GetRuntimeClass()
        {
            return CNP__View_GetThisClass();
        }

        internal static unsafe AFX_MSGMAP* CNP__View_GetMessageMap(CNP__View* self)
        {
            return CNP__View_GetThisMessageMap();
        }

        /// <summary>
        /// Builds the palette control from the stored Type through its parameterless constructor
        /// and loads its last saved state; false only when no such constructor exists.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        internal static unsafe bool CNP__View_OnCreate(CNP__View* self)
        {
            Palette_UserControl control;
            int num = *(((int*)(((IntPtr) 0x58) + ((int) self))));
            IntPtr ptr = new IntPtr((long) num);
            GCHandle handle = (GCHandle) ptr;
            ConstructorInfo constructor = ((Type) handle.Target).GetConstructor(new Type[0]);
            if (constructor == null)
            {
                return false;
            }
            control = (Palette_UserControl) constructor.Invoke(new object[0]);
            control.Palette_UserControl_Load(false);
            control.SetActualSelectedItemToUC();
            string lastStateFileName = control.GetLastStateFileName(null);
            // If no state file exists yet, one is written and deleted straight away, so the
            // control goes through a save of its defaults without keeping a file.
            if (File.Exists(lastStateFileName))
            {
                control.Read_LastState();
                return true;
            }
            control.Write_LastState();
            File.Delete(lastStateFileName);
            return true;
        }

        internal static unsafe void CNP__View_OnClose(CNP__View* self)
        {
            CWinFormsControlSite* sitePtr = *(((CWinFormsControlSite**)(((IntPtr) 0xac) + ((int) self))));
            Control control = null;
            if (sitePtr != null)
            {
                control = GetControlFromHost(sitePtr);
            }
            ((Palette_UserControl) control).Palette_UserControl_Close();
        }

        internal unsafe static void CNP__View_EnableControl(CNP__View* self, [MarshalAs(UnmanagedType.U1)] bool enable)
        {
            CWinFormsControlSite* sitePtr = *(((CWinFormsControlSite**)(((IntPtr) 0xac) + ((int) self))));
            Control control = null;
            if (sitePtr != null)
            {
                control = GetControlFromHost(sitePtr);
            }
            ((Palette_UserControl) control).EnableControl(enable);
        }

        internal unsafe static void CNP__View_OnPaletteStartStop(CNP__View* self, object sender, EventArgs e)
        {
            CNP__View_NotifyPaletteStartStop(self, *(((int*)(((IntPtr) 0x54) + ((int) self)))));
        }

        internal static unsafe CBewEingVor* CBewObjekte_GetBewEingVor(CBewObjekte* self)
        {
            return *(((CBewEingVor**)(((IntPtr) 0x10) + ((int) self))));
        }

        internal static unsafe CSelEleImAus* CBewObjekte_GetSelEleImAus(CBewObjekte* self)
        {
            return *(((CSelEleImAus**)(((IntPtr) 0x18) + ((int) self))));
        }

        internal static unsafe CBewStdWerte* CBewObjekte_GetBewStdWerte(CBewObjekte* self)
        {
            return *(((CBewStdWerte**)(((IntPtr) 0x1c) + ((int) self))));
        }

        internal static unsafe void chu(CBewBautExp* self)
        {
            *(((sbyte*)(((IntPtr) 0x56b) + ((int) self)))) = 0;
        }

        internal static unsafe IBewBautDlgFunctions* CBewBautExp_GetBewBautDlgFunctions(CBewBautExp* self)
        {
            return *(((IBewBautDlgFunctions**)(((IntPtr) 0x560) + ((int) self))));
        }

        internal static unsafe CBewBautObjekt* CBewBautExp_GetBewBautObjekt(CBewBautExp* self)
        {
            return *(((CBewBautObjekt**)(((IntPtr) 0x554) + ((int) self))));
        }

        internal static unsafe int chy(CBewBautObjekt* self)
        {
            return *(((int*)(((IntPtr) 0x30) + ((int) self))));
        }

        internal static unsafe CDblArray* CBewBautZKooEing_GetDblArray(CBewBautZKooEing* self)
        {
            return ((CDblArray*) (((IntPtr) 0x554) + ((int) self)));
        }

        internal static unsafe CBew3DSchPkt* CBewBautZKooEing_GetBew3DSchPkt(CBewBautZKooEing* self)
        {
            return *(((CBew3DSchPkt**)(((IntPtr) 0x56c) + ((int) self))));
        }

        internal static unsafe CNP_FFBauteil_Doc* CNP_FFBauteil_View_GetDocument(CNP_FFBauteil_View* self)
        {
            return *(((CNP_FFBauteil_Doc**)(((IntPtr) 0x54) + ((int) self))));
        }

        internal unsafe static void bad_weak_ptr_Destruct(bad_weak_ptr* self)
        {
            exception_Destruct((exception*) self);
        }

        internal static unsafe void CNP_FFBauteil_Doc_SetInputActual(CNP_FFBauteil_Doc* self, NP_FFBauteil_Doc_InputActual inputActual)
        {
            *(((int*)(((IntPtr) 0xf8) + ((int) self)))) = (int) inputActual;
        }

        internal static unsafe NP_FFBauteil_Doc_DefinitionTyp CNP_FFBauteil_Doc_GetDefinitionTyp(CNP_FFBauteil_Doc* self)
        {
            return (NP_FFBauteil_Doc_DefinitionTyp) (*(((int*)(((IntPtr) 0xfc) + ((int) self)))));
        }

        internal static unsafe PointerVector* cil(CNP_FFBauteil_Doc* self)
        {
            return (PointerVector*) (((IntPtr) 0xe8) + ((int) self));
        }

        internal static unsafe CPalette_WinFormsView* cim()
        {
            return bwu;
        }

        /// <summary>
        /// Same allocate-then-construct pattern as the smaller view, with the larger object size of
        /// this view.
        /// </summary>
        internal unsafe static CObject* CNP_FFBauteil_View_CreateObject()
        {
            CNP_FFBauteil_View* viewPtr = (CNP_FFBauteil_View*) @new(0x248);
            bool constructed = false;
            CNP_FFBauteil_View* resultPtr;
            try
            {
                if (viewPtr != null)
                {
                    resultPtr = CNP_FFBauteil_View_CNP_FFBauteil_View(viewPtr);
                }
                else
                {
                    resultPtr = null;
                }
                constructed = true;
            }
            finally
            {
                if (!constructed)
                {
                    ___CxxCallUnwindDelDtor(operator_delete, (void*) viewPtr);
                }
            }
            return (CObject*) resultPtr;
        }

        internal static unsafe int CNP_FFBauteil_View_Create(CNP_FFBauteil_View* self, sbyte* lpszClassName, sbyte* lpszWindowName, uint dwStyle, tagRECT* rect, CWnd* pParentWnd, uint nID, CCreateContext* pContext)
        {
            return CWinFormsView_Create((CWinFormsView*) self, lpszClassName, lpszWindowName, dwStyle, rect, pParentWnd, nID, pContext);
        }

        internal unsafe static void CNP_FFBauteil_View_InitAllActiveValueInGraphic(CNP_FFBauteil_View* self, object sender, EventArgs e)
        {
            CWinFormsControlSite* sitePtr = *(((CWinFormsControlSite**)(((IntPtr) 0xac) + ((int) self))));
            Control control = null;
            if (sitePtr != null)
            {
                control = GetControlFromHost(sitePtr);
            }
            ((Palette_UserControl) (NP_FFBauteilUC) control).DLG_Ctrl.InitAllActiveValueInGraphic();
        }

        /// <summary>
        /// Copies the placement range from the dialog into both the view and its document, so both
        /// hold the same From and To values, then passes code 2 on to the view.
        /// </summary>
        internal static unsafe void CNP_FFBauteil_View_UpdateReinf3DPlacement_DlgData(CNP_FFBauteil_View* self, object sender, UpdateReinf3DPlacement_DlgData_EventArgs e)
        {
            CNP_FFBauteil_Doc* docPtr = *(((CNP_FFBauteil_Doc**)(((IntPtr) 0x54) + ((int) self))));
            *(((double*)(((IntPtr) 0x128) + ((int) self)))) = e.PlacmntFrom;
            *(((double*)(((IntPtr) 0x90) + ((int) docPtr)))) = e.PlacmntFrom;
            *(((double*)(((IntPtr) 0x130) + ((int) self)))) = e.PlacmntTo;
            *(((double*)(((IntPtr) 0xb0) + ((int) docPtr)))) = e.PlacmntTo;
            *(((bool*)(((IntPtr) 0x138) + ((int) self)))) = e.PlacmntDirection;
            *(((bool*)(((IntPtr) 0x139) + ((int) self)))) = e.RnfDescription;
            *(((int*)(((IntPtr) 0x13c) + ((int) self)))) = (int) e.n3DPlacmnt;
            cjo(self, 2);
        }

        /// <summary>
        /// Rounds w to the nearest multiple of gen, halves away from zero: w 7.4 with gen 0.5 gives
        /// 7.5, w -7.4 gives -7.5. A gen of zero yields a division by zero.
        /// </summary>
        internal static unsafe double CNP_FFBauteil_View_Round(CNP_FFBauteil_View* self, double w, double gen)
        {
            double offset = 0.5;
            // The offset follows the sign of w because the int cast truncates toward zero; without
            // it negative values would round toward zero instead of to the nearest step.
            if (w < 0.0)
            {
                offset = -0.5;
            }
            return (((int) ((w / gen) + offset)) * gen);
        }

        internal unsafe static void CNP_FFBauteil_View_SetPlacement_From(CNP_FFBauteil_View* self)
        {
            NP_FFBauteilUC bauteilUC;
            CWinFormsControlSite* sitePtr = *(((CWinFormsControlSite**)(((IntPtr) 0xac) + ((int) self))));
            Control control = null;
            if (sitePtr != null)
            {
                control = GetControlFromHost(sitePtr);
            }
            bauteilUC = (NP_FFBauteilUC) control;
            ((Bt_Stuetze3_Dlg_Data) ((Palette_UserControl) bauteilUC).DLG_Ctrl.DataClass).Eigensch_Dlg_BLage.Params_Dlg_LaengBew.Placement_From = *(((double*)(((IntPtr) 0x128) + ((int) self))));
            ((Palette_UserControl) bauteilUC).Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
        }

        internal unsafe static void CNP_FFBauteil_View_SetPlacement_To(CNP_FFBauteil_View* self)
        {
            NP_FFBauteilUC bauteilUC;
            CWinFormsControlSite* sitePtr = *(((CWinFormsControlSite**)(((IntPtr) 0xac) + ((int) self))));
            Control control = null;
            if (sitePtr != null)
            {
                control = GetControlFromHost(sitePtr);
            }
            bauteilUC = (NP_FFBauteilUC) control;
            ((Bt_Stuetze3_Dlg_Data) ((Palette_UserControl) bauteilUC).DLG_Ctrl.DataClass).Eigensch_Dlg_BLage.Params_Dlg_LaengBew.Placement_To = *(((double*)(((IntPtr) 0x130) + ((int) self))));
            ((Palette_UserControl) bauteilUC).Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
        }

        internal static unsafe CWinFormsEventsHelper CNP__View_GetEventsHelper(EventsHelperHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            return (CWinFormsEventsHelper) handle.Target;
        }

        internal static unsafe CWinFormsEventsHelper CNP_FFBauteil_View_GetEventsHelper(EventsHelperHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            return (CWinFormsEventsHelper) handle.Target;
        }

        /// <summary>
        /// Allocates a new GCHandle for the Type and keeps its value in the native slot; it must be
        /// freed later or the Type stays rooted.
        /// </summary>
        internal static unsafe TypeHandle* TypeHandle_Construct(TypeHandle* self, Type t)
        {
            IntPtr ptr = (IntPtr) GCHandle.Alloc(t);
            *(((int*)self)) = (int) ptr.ToPointer();
            return self;
        }

        /// <summary>
        /// Frees the handle and zeroes the slot so a second free finds no handle value.
        /// </summary>
        [DebuggerStepThrough]
        internal static unsafe void TypeHandle_Destruct(TypeHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            handle.Free();
            *(((int*)self)) = 0;
        }

        /// <summary>
        /// Reuses the existing handle and only swaps its target, so no new handle is allocated.
        /// </summary>
        [DebuggerStepThrough]
        internal static unsafe TypeHandle* TypeHandle_Assign(TypeHandle* self, Type t)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            handle.Target = t;
            return self;
        }

        internal static unsafe Type TypeHandle_GetTarget(TypeHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            return (Type) handle.Target;
        }

        [DebuggerStepThrough]
        internal static unsafe DelegateHandle* DelegateHandle_Construct(DelegateHandle* self)
        {
            IntPtr ptr = (IntPtr) GCHandle.Alloc(null);
            *(((int*)self)) = (int) ptr.ToPointer();
            return self;
        }

        [DebuggerStepThrough]
        internal static unsafe void DelegateHandle_Destruct(DelegateHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            handle.Free();
            *(((int*)self)) = 0;
        }

        /// <summary>
        /// Creates the delegate proxy for the native view on first use and keeps it in the handle,
        /// so later calls return the same proxy.
        /// </summary>
        internal unsafe static CNP__View.delegate_proxy_type CNP__View_GetDelegateProxy(delegate_map.@internal.DelegateProxyFactory_PaletteView* self, CNP__View* pNativeTarget)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)(((IntPtr) 4) + ((int) self)))));
            GCHandle handle = (GCHandle) ptr;
            if (handle.Target == null)
            {
                CNP__View.delegate_proxy_type proxy = new CNP__View.delegate_proxy_type(pNativeTarget);
                IntPtr ptr2 = new IntPtr((long) *(((int*)(((IntPtr) 4) + ((int) self)))));
                GCHandle handle2 = (GCHandle) ptr2;
                handle2.Target = proxy;
            }
            IntPtr ptr3 = new IntPtr((long) *(((int*)(((IntPtr) 4) + ((int) self)))));
            GCHandle handle3 = (GCHandle) ptr3;
            return (CNP__View.delegate_proxy_type) handle3.Target;
        }

        /// <summary>
        /// Element count of the vector, taken as the distance between its first and end pointers in
        /// 4-byte steps; an unallocated vector counts as zero.
        /// </summary>
        internal static unsafe uint PointerVector_Size(PointerVector* self)
        {
            uint first = (uint) *(((int*)(((IntPtr) 4) + ((int) self))));
            int count = (first == 0) ? 0 : ((*(((int*)(((IntPtr) 8) + ((int) self)))) - ((int) first)) >> 2);
            return (uint) count;
        }

        /// <summary>
        /// Out-of-range positions are reported, and the address is still computed from the first
        /// pointer.
        /// </summary>
        internal static unsafe VectorItem* PointerVector_At(PointerVector* self, uint _Pos)
        {
            uint first = (uint) *(((int*)(((IntPtr) 4) + ((int) self))));
            if ((first == 0) || (_Pos >= ((uint)((*(((int*)(((IntPtr) 8) + ((int) self)))) - ((int) first)) >> 2))))
            {
                _invalid_parameter_noinfo();
            }
            return ((VectorItem*) (((int) (_Pos * 4)) + *(((int*)(((IntPtr) 4) + ((int) self))))));
        }

        /// <summary>
        /// Lazily creates and caches the proxy for this view type, the same way as for the other
        /// view.
        /// </summary>
        internal unsafe static CNP_FFBauteil_View.delegate_proxy_type CNP_FFBauteil_View_GetDelegateProxy(delegate_map.@internal.DelegateProxyFactory_FFBauteilView* self, CNP_FFBauteil_View* pNativeTarget)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)(((IntPtr) 4) + ((int) self)))));
            GCHandle handle = (GCHandle) ptr;
            if (handle.Target == null)
            {
                CNP_FFBauteil_View.delegate_proxy_type proxy = new CNP_FFBauteil_View.delegate_proxy_type(pNativeTarget);
                IntPtr ptr2 = new IntPtr((long) *(((int*)(((IntPtr) 4) + ((int) self)))));
                GCHandle handle2 = (GCHandle) ptr2;
                handle2.Target = proxy;
            }
            IntPtr ptr3 = new IntPtr((long) *((int*) (((IntPtr) 4) + ((int) self))));
            GCHandle handle3 = (GCHandle) ptr3;
            return (CNP_FFBauteil_View.delegate_proxy_type) handle3.Target;
        }

        internal static unsafe void GeoMatrixPtr_Destruct(GeoMatrixPtr* self)
        {
            uint rep = (uint) *(((int*)self));
            if (rep != 0)
            {
                CNOI_BaseRefCount_Release(rep);
            }
        }

        /// <summary>
        /// Copy assignment for a ref-counted matrix pointer: the new target gets a reference before
        /// the old one is released.
        /// </summary>
        [SpecialName]
        internal static unsafe GeoMatrixPtr* GeoMatrixPtr_CopyConstruct(GeoMatrixPtr* self, GeoMatrixPtr* other)
        {
            *(((int*)self)) = 0;
            CNOI_GeoMatrix_4x4* matrixPtr = (CNOI_GeoMatrix_4x4*) *(((int*)other));
            if (matrixPtr != null)
            {
                CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*) matrixPtr);
                uint rep = (uint) *(((int*)self));
                if (rep != 0)
                {
                    CNOI_BaseRefCount_Release(rep);
                }
            }
            *(((int*)self)) = (int) matrixPtr;
            return self;
        }

        internal static unsafe void FFUnitPtr_Destruct(FFUnitPtr* self)
        {
            uint rep = (uint) *(((int*)self));
            if (rep != 0)
            {
                CNOI_BaseRefCount_Release(rep);
            }
        }

        [SpecialName]
        internal static unsafe FFUnitPtr* FFUnitPtr_CopyConstruct(FFUnitPtr* self, FFUnitPtr* other)
        {
            *(((int*)self)) = 0;
            CNOI_ENG_FFUnit* unitPtr = (CNOI_ENG_FFUnit*) *(((int*)other));
            if (unitPtr != null)
            {
                CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*) unitPtr);
                uint rep = (uint) *(((int*)self));
                if (rep != 0)
                {
                    CNOI_BaseRefCount_Release(rep);
                }
            }
            *(((int*)self)) = (int) unitPtr;
            return self;
        }

        [DebuggerStepThrough]
        internal static unsafe ViewProxyHandle* ViewProxyHandle_Construct(ViewProxyHandle* self)
        {
            IntPtr ptr = (IntPtr) GCHandle.Alloc(null);
            *(((int*)self)) = (int) ptr.ToPointer();
            return self;
        }

        [DebuggerStepThrough]
        internal static unsafe void ViewProxyHandle_Destruct(ViewProxyHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            handle.Free();
            *(((int*)self)) = 0;
        }

        [DebuggerStepThrough]
        internal static unsafe ViewProxyHandle* ViewProxyHandle_Assign(ViewProxyHandle* self, CNP__View.delegate_proxy_type t)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            handle.Target = t;
            return self;
        }

        internal static unsafe CNP__View.delegate_proxy_type ViewProxyHandle_GetTarget(ViewProxyHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            return (CNP__View.delegate_proxy_type) handle.Target;
        }

        internal static unsafe CNP__View.delegate_proxy_type ViewProxyHandle_Dereference(ViewProxyHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            return (CNP__View.delegate_proxy_type) handle.Target;
        }

        [DebuggerStepThrough]
        internal static unsafe FFBauteilViewProxyHandle* FFBauteilViewProxyHandle_Construct(FFBauteilViewProxyHandle* self)
        {
            IntPtr ptr = (IntPtr) GCHandle.Alloc(null);
            *(((int*)self)) = (int) ptr.ToPointer();
            return self;
        }

        [DebuggerStepThrough]
        internal static unsafe void FFBauteilViewProxyHandle_Destruct(FFBauteilViewProxyHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            handle.Free();
            *(((int*)self)) = 0;
        }

        [DebuggerStepThrough]
        internal static unsafe FFBauteilViewProxyHandle* FFBauteilViewProxyHandle_Assign(FFBauteilViewProxyHandle* self, CNP_FFBauteil_View.delegate_proxy_type t)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            handle.Target = t;
            return self;
        }

        internal static unsafe CNP_FFBauteil_View.delegate_proxy_type FFBauteilViewProxyHandle_GetTarget(FFBauteilViewProxyHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            return (CNP_FFBauteil_View.delegate_proxy_type) handle.Target;
        }

        internal static unsafe CNP_FFBauteil_View.delegate_proxy_type FFBauteilViewProxyHandle_Dereference(FFBauteilViewProxyHandle* self)
        {
            IntPtr ptr = new IntPtr((long) *(((int*)self)));
            GCHandle handle = (GCHandle) ptr;
            return (CNP_FFBauteil_View.delegate_proxy_type) handle.Target;
        }

        [return: MarshalAs(UnmanagedType.U1)]
        internal static unsafe bool VectorItem_IsNull(VectorItem* self)
        {
            return (*(((int*)self)) == 0);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        internal static unsafe bool GeoMatrixPtr_IsNull(GeoMatrixPtr* self)
        {
            return (*(((int*)self)) == 0);
        }

        /// <summary>
        /// The incoming pointer is referenced before the old one is released, so assigning an
        /// object to itself does not free it in between.
        /// </summary>
        internal static unsafe void GeoMatrixPtr_AssignPointer(GeoMatrixPtr* self, CNOI_GeoMatrix_4x4* other_pRep)
        {
            if (other_pRep != null)
            {
                CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*) other_pRep);
            }
            uint rep = (uint) *(((int*)self));
            if (rep != 0)
            {
                CNOI_BaseRefCount_Release(rep);
            }
            *(((int*)self)) = (int) other_pRep;
        }

        /// <summary>
        /// Same reference-before-release order for the unit pointer as for the matrix pointer.
        /// </summary>
        internal static unsafe void FFUnitPtr_AssignPointer(FFUnitPtr* self, CNOI_ENG_FFUnit* other_pRep)
        {
            if (other_pRep != null)
            {
                CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*) other_pRep);
            }
            uint rep = (uint) *(((int*)self));
            if (rep != 0)
            {
                CNOI_BaseRefCount_Release(rep);
            }
            *(((int*)self)) = (int) other_pRep;
        }

        /// <summary>
        /// Integer power by repeated squaring: for 3 to the 5th the exponent bits 101 pick 3 and
        /// 81, giving 243; a negative exponent returns the reciprocal of the positive power, and an
        /// exponent of zero gives 1.
        /// </summary>
        internal static float _Pow_int(float _X, int _Y)
        {
            uint exponent;
            if (_Y < 0)
            {
                // The sign is kept in _Y and only the magnitude drives the loop; the reciprocal is
                // taken once at the end.
                exponent = (uint) -_Y;
            }
            else
            {
                exponent = (uint) _Y;
            }
            float result = 1f;
            while (true)
            {
                if ((exponent & 1) != 0)
                {
                    result *= _X;
                }
                exponent = exponent >> 1;
                if (exponent == 0)
                {
                    if (_Y >= 0)
                    {
                        return (float) result;
                    }
                    return (float) (((double) 1) / ((double) result));
                }
                // The square is taken in double and then narrowed back to float for the next bit.
                double square = _X;
                _X = (float) (square * square);
            }
        }

        internal unsafe static Control CWinFormsPaletteControl_GetControl(CWinFormsPaletteControl* self)
        {
            CWinFormsControlSite* sitePtr = *(((CWinFormsControlSite**)(((IntPtr) 80) + ((int) self))));
            Control control = null;
            if (sitePtr != null)
            {
                control = GetControlFromHost(sitePtr);
            }
            return control;
        }

        internal unsafe static int CArray_GetSize(DoubleArray* self)
        {
            return *(((int*)(((IntPtr) 8) + ((int) self))));
        }

        /// <summary>
        /// Returns the address of element nIndex of a double array; indices outside zero to size
        /// minus one raise an invalid-argument exception.
        /// </summary>
        internal unsafe static double* CArray_GetAt(DoubleArray* self, int nIndex)
        {
            if ((nIndex >= 0) && (nIndex < *(((int*)(((IntPtr) 8) + ((int) self))))))
            {
                return ((double*) ((8 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))));
            }
            AfxThrowInvalidArgException();
            return null;
        }

        internal unsafe static int CArray_GetSize(CBewBaseExpansionArray* self)
        {
            return *(((int*)(((IntPtr) 8) + ((int) self))));
        }

        internal unsafe static CBewBaseExpansion** CArray_GetAt(CBewBaseExpansionArray* self, int nIndex)
        {
            if ((nIndex >= 0) && (nIndex < *(((int*)(((IntPtr) 8) + ((int) self))))))
            {
                return ((CBewBaseExpansion**) ((4 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))));
            }
            AfxThrowInvalidArgException();
            return null;
        }

        internal unsafe static int CArray_GetSize(CStdLine3DArray* self)
        {
            return *(((int*)(((IntPtr) 8) + ((int) self))));
        }

        /// <summary>
        /// Releases the element block and resets size and capacity to zero, so a later add starts
        /// from an empty array.
        /// </summary>
        internal unsafe static void CArray_RemoveAll(CStdLine3DArray* self)
        {
            CStdLine3DArray* pieces = (CStdLine3DArray*) (((IntPtr) 4) + ((int) self));
            uint data = (uint) *(((int*)pieces));
            if (data != 0)
            {
                operator_delete_array(data);
                *(((int*)pieces)) = 0;
            }
            *(((int*)(((IntPtr) 12) + ((int) self)))) = 0;
            *(((int*)(((IntPtr) 8) + ((int) self)))) = 0;
        }

        /// <summary>
        /// Appends at the current size: the array grows by one first so the slot exists, then the
        /// new line is copied into it; the returned index is the old size.
        /// </summary>
        internal unsafe static int CArray_Add(CStdLine3DArray* self, CStdLine3D* newElement)
        {
            int index = *(((int*)(((IntPtr) 8) + ((int) self))));
            if (index < 0)
            {
                AfxThrowInvalidArgException();
            }
            CArray_SetSize(self, index + 1, -1);
            CStdLine3D_Assign((CStdLine3D*) ((72 * index) + *(((int*)(((IntPtr) 4) + ((int) self))))), newElement);
            return index;
        }

        internal unsafe static CStdLine3D* CArray_GetAt(CStdLine3DArray* self, int nIndex)
        {
            if ((nIndex >= 0) && (nIndex < *(((int*)(((IntPtr) 8) + ((int) self))))))
            {
                return ((CStdLine3D*) ((72 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))));
            }
            AfxThrowInvalidArgException();
            return null;
        }

        /// <summary>
        /// Stores the element count and then the elements, or when loading reads the count first
        /// and resizes the array to it, so the block read after it finds storage of the right size.
        /// </summary>
        internal unsafe static void CArray_Serialize(CStdLine3DArray* self, CArchive* ar)
        {
            if ((((uint)(*(((int*)(((IntPtr) 0x18) + ((int) ar)))))) & 1) == 0)
            {
                CArchive_WriteCount(ar, (uint) *(((int*)(((IntPtr) 8) + ((int) self)))));
            }
            else
            {
                uint count = CArchive_ReadCount(ar);
                CArray_SetSize(self, (int) count, -1);
            }
            SerializeElements(ar, (CStdLine3D*) *(((int*)(((IntPtr) 4) + ((int) self)))), *(((int*)(((IntPtr) 8) + ((int) self)))));
        }

        internal unsafe static int CArray_GetSize(CStdGeoEleLinieArray* self)
        {
            return *(((int*)(((IntPtr) 8) + ((int) self))));
        }

        internal unsafe static void CArray_RemoveAll(CStdGeoEleLinieArray* self)
        {
            uint data = (uint) *(((int*)(((IntPtr) 4) + ((int) self))));
            if (data != 0)
            {
                operator_delete_array(data);
                *(((int*)(((IntPtr) 4) + ((int) self)))) = 0;
            }
            *(((int*)(((IntPtr) 12) + ((int) self)))) = 0;
            *(((int*)(((IntPtr) 8) + ((int) self)))) = 0;
        }

        internal unsafe static CStdGeoEleLinie** CArray_GetAt(CStdGeoEleLinieArray* self, int nIndex)
        {
            if ((nIndex >= 0) && (nIndex < *(((int*)(((IntPtr) 8) + ((int) self))))))
            {
                return ((CStdGeoEleLinie**) ((4 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))));
            }
            AfxThrowInvalidArgException();
            return null;
        }

        /// <summary>
        /// Same count-then-block order as the line array serializer; on load the array is resized
        /// before the pointer block is read into it.
        /// </summary>
        internal unsafe static void CArray_Serialize(CStdGeoEleLinieArray* self, CArchive* ar)
        {
            if ((((uint)(*(((int*)(((IntPtr) 0x18) + ((int) ar)))))) & 1) == 0)
            {
                CArchive_WriteCount(ar, (uint) *(((int*)(((IntPtr) 8) + ((int) self)))));
            }
            else
            {
                uint count = CArchive_ReadCount(ar);
                CArray_SetSize(self, (int) count, -1);
            }
            SerializeElements(ar, (CStdGeoEleLinie**) *(((int*)(((IntPtr) 4) + ((int) self)))), *(((int*)(((IntPtr) 8) + ((int) self)))));
        }

        internal unsafe static double* CArray_ElementAt(DoubleArray* self, int nIndex)
        {
            if ((nIndex >= 0) && (nIndex < *(((int*)(((IntPtr) 8) + ((int) self))))))
            {
                return ((double*) ((8 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))));
            }
            AfxThrowInvalidArgException();
            return null;
        }

        internal unsafe static CStdLine3D* CArray_ElementAt(CStdLine3DArray* self, int nIndex)
        {
            if ((nIndex >= 0) && (nIndex < *(((int*)(((IntPtr) 8) + ((int) self))))))
            {
                return ((CStdLine3D*) ((72 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))));
            }
            AfxThrowInvalidArgException();
            return null;
        }

        /// <summary>
        /// Writing past the end grows the array to nIndex + 1 before the copy, so gaps between the
        /// old size and nIndex are filled by the resize.
        /// </summary>
        internal unsafe static void CArray_SetAtGrow(CStdLine3DArray* self, int nIndex, CStdLine3D* newElement)
        {
            if (nIndex < 0)
            {
                AfxThrowInvalidArgException();
            }
            if (nIndex >= *(((int*)(((IntPtr) 8) + ((int) self)))))
            {
                CArray_SetSize(self, nIndex + 1, -1);
            }
            CStdLine3D_Assign((CStdLine3D*) ((72 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))), newElement);
        }

        /// <summary>
        /// Serializes a block of CStdLine3D elements as raw bytes, 0x48 bytes each; a null block is
        /// rejected only when the count is not zero, so an empty array with no storage passes.
        /// </summary>
        internal static unsafe void SerializeElements(CArchive* ar, CStdLine3D* pElements, int nCount)
        {
            if ((nCount != 0) && (pElements == null))
            {
                AfxThrowInvalidArgException();
            }
            uint remaining = (uint) nCount;
            CStdLine3D* current = pElements;
            // Bit 1 of the archive mode word at offset 0x18 marks loading; when it is clear the
            // archive is storing and the block is written out.
            if ((((uint)(*(((int*)(((IntPtr) 0x18) + ((int) ar)))))) & 1) == 0)
            {
                while (remaining > 0)
                {
                    // Each pass writes at most 0x1c6ca71 elements of 0x48 bytes so the byte count
                    // stays inside a 32-bit unsigned value; for example 30,000,000 elements go out
                    // as one chunk of 0x1c6ca71 and a second chunk of the rest.
                    uint chunk = (remaining < 0x1c6ca71) ? remaining : 0x1c6ca71;
                    uint bytes = chunk * 0x48;
                    CArchive_Write(ar, (void*) current, bytes);
                    remaining -= chunk;
                    current = (CStdLine3D*) (((byte*) current) + bytes);
                }
            }
            else
            {
                while (remaining > 0)
                {
                    uint chunk = (remaining < 0x1c6ca71) ? remaining : 0x1c6ca71;
                    uint bytes = chunk * 0x48;
                    // A short read means the archive ended early; it raises an archive exception
                    // and the remaining elements are left as they were.
                    if (CArchive_Read(ar, (void*) current, bytes) != bytes)
                    {
                        AfxThrowArchiveException(3, 0);
                        return;
                    }
                    remaining -= chunk;
                    current = (CStdLine3D*) (((byte*) current) + bytes);
                }
            }
        }

        internal unsafe static CStdGeoEleLinie** CArray_ElementAt(CStdGeoEleLinieArray* self, int nIndex)
        {
            if ((nIndex >= 0) && (nIndex < *(((int*)(((IntPtr) 8) + ((int) self))))))
            {
                return ((CStdGeoEleLinie**) ((4 * nIndex) + *(((int*)(((IntPtr) 4) + ((int) self))))));
            }
            AfxThrowInvalidArgException();
            return null;
        }

        /// <summary>
        /// Same chunked raw transfer as the line array, but for an array of 4-byte element
        /// pointers; only the pointer values move, not the objects they point to.
        /// </summary>
        internal static unsafe void SerializeElements(CArchive* ar, CStdGeoEleLinie** pElements, int nCount)
        {
            if ((nCount != 0) && (pElements == null))
            {
                AfxThrowInvalidArgException();
            }
            uint remaining = (uint) nCount;
            CStdGeoEleLinie** current = pElements;
            if ((((uint)(*(((int*)(((IntPtr) 0x18) + ((int) ar)))))) & 1) == 0)
            {
                while (remaining > 0)
                {
                    // Pointer elements are 4 bytes wide, so at most 0x1fffffff are handled per
                    // pass, which keeps chunk * 4 below the 32-bit limit.
                    uint chunk = (remaining < 0x1fffffff) ? remaining : 0x1fffffff;
                    CArchive_Write(ar, (void*) current, (uint) (chunk * 4));
                    remaining -= chunk;
                    current = (CStdGeoEleLinie**) (((byte*) current) + (chunk * 4));
                }
            }
            else
            {
                while (remaining > 0)
                {
                    uint chunk = (remaining < 0x1fffffff) ? remaining : 0x1fffffff;
                    uint bytes = chunk * 4;
                    if (CArchive_Read(ar, (void*) current, bytes) != bytes)
                    {
                        AfxThrowArchiveException(3, 0);
                        return;
                    }
                    remaining -= chunk;
                    current = (CStdGeoEleLinie**) (((byte*) current) + (chunk * 4));
                }
            }
        }

        /// <summary>
        /// Returns the window handle, or null when the window object itself is null.
        /// </summary>
        internal unsafe static HWND__* CWnd_GetSafeHwnd(CWnd* self)
        {
            CWnd* wnd = self;
            int hwnd = (wnd != null) ? *(((int*)(((IntPtr) 0x20) + ((int) wnd)))) : 0;
            return (HWND__*) hwnd;
        }
    }
}
