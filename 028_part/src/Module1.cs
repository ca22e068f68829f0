/*
 * Connects a native view object to the managed WinForms user control it hosts, and wraps native
 * ref-counted pointers, GCHandles and MFC objects as static functions that take the native object
 * as their first argument. Most view functions follow one path. They read the control-site pointer
 * at byte offset 172 of the view and ask the site for its control. They then cast through
 * NP_FFBew2000_UC and Palette_UserControl to DLG_Ctrl.DataClass as PG_FFBew2000_Data, and read or
 * change FFBew2000Tabs.Position[0]. The ref-pointer helpers AddRef a new object before they
 * Release the old one. Each GCHandle helper keeps its handle as an int in native memory: Construct
 * allocates it, Assign and the getters need it allocated, and Destruct frees it and zeroes the
 * field.
 */
using System;

// Using directive:
using System.Windows.Forms;
using Microsoft.VisualC.MFC;

using Dormebex.NP_FFBew2000;

internal partial class Module1
{
    /// <summary>
    /// Maps the projection of the first position to a datum plane on the wrapper: Front to south,
    /// Right to west, Left to east, Rear to north, Top to top and Bottom to bottom.
    /// </summary>
    internal static unsafe void CNP_FFBew2000_View_SetDatumPlaneFromProjektion(CNP_FFBew2000_View* b, CNP_FFBew2000_NOI_Wrapper* wraper, PG_FFBew2000Tabs bewTabs)
    {
        switch (bewTabs.Position[0].Projektion)
        {
            case Dormebex.SyvoLix.Projektion.Front:
                Module1.CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(wraper, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.NOI_PLANE_SOUTH);
                break;
            case Dormebex.SyvoLix.Projektion.Right:
                Module1.CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(wraper, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.NOI_PLANE_WEST);
                break;
            case Dormebex.SyvoLix.Projektion.Left:
                Module1.CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(wraper, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.NOI_PLANE_EAST);
                break;
            case Dormebex.SyvoLix.Projektion.Rear:
                Module1.CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(wraper, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.NOI_PLANE_NORTH);
                break;
            case Dormebex.SyvoLix.Projektion.Top:
                Module1.CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(wraper, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.NOI_PLANE_TOP);
                break;
            case Dormebex.SyvoLix.Projektion.Bottom:
                Module1.CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(wraper, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.NOI_PLANE_BOTTOM);
                break;
            // Any projection value not listed above gets the bottom plane, the same result as
            // Bottom.
            default:
                Module1.CNP_FFBew2000_NOI_Wrapper_SetDatumPlane(wraper, CNOI_GeoMatrix_4x4.NOI_DATUM_PLANE.NOI_PLANE_BOTTOM);
                break;
        }
    }

    internal static unsafe void cnq(CNP_FFBew2000_View* b) { }

    internal static unsafe void CNP_FFBew2000_View_SendAllValuesToDormerio(CNP_FFBew2000_View* b)
    {
        // The site pointer is read from byte offset 172 of the native view. A null site leaves
        // pUserControl null.
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}

        // Casting null gives null, so a view with no site ends in a NullReferenceException on
        // DLG_Ctrl. A control or data object of another type throws InvalidCastException instead.
        PG_FFBew2000_Data PGData = (PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass;
        PGData.SendAllValuesToDormerio();
    }

    /// <summary>
    /// The U1 marshalling hands the bool to native callers as a single byte. The setter overload
    /// below writes the same UpdateThisClass flag on Position[0].
    /// </summary>
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CNP_FFBew2000_View_UpdateThisClass(CNP_FFBew2000_View* b)
    {
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        return ((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].UpdateThisClass;
    }

    internal static unsafe void CNP_FFBew2000_View_UpdateThisClass(CNP_FFBew2000_View* b, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool update)
    {
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        ((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].UpdateThisClass = update;
    }

    /// <summary>
    /// Getter for the integer update field on Position[0]. The overload that takes an int writes
    /// the same field, so the two form a get/set pair.
    /// </summary>
    internal static unsafe int CNP_FFBew2000_View_UpdateDormerio(CNP_FFBew2000_View* b)
    {
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        return ((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].UpdateDormerio;
    }

    internal static unsafe void CNP_FFBew2000_View_UpdateDormerio(CNP_FFBew2000_View* b, int update)
    {
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        ((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].UpdateDormerio = update;
    }

    internal static unsafe EnumActivityType CNP_FFBew2000_View_GetActivityType(CNP_FFBew2000_View* b)
    {
        // Reads the int at byte offset 216 of the view directly, without going through the
        // control. The cast does not check that the value is a defined EnumActivityType member.
        return (EnumActivityType)(*((int*)((byte*)b + 216)));
    }

    /// <summary>
    /// When BetondeckungGleich is set, the scalar Betondeckung is returned. Otherwise the
    /// Betondeckung_X of the first array entry is returned, and a null or empty array falls back to
    /// the scalar. Example: Gleich false with entries 30 and 40 returns 30.
    /// </summary>
    internal static unsafe double CNP_FFBew2000_View_GetBetondeckung(CNP_FFBew2000_View* b)
    {
        PG_BewExpForm_Data BewForm;
        double muDBetondeckung;
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        // Position[0] must be a PG_BewExpForm_Data; any other position type throws
        // InvalidCastException here.
        BewForm = (PG_BewExpForm_Data)((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0];
        if (BewForm.BetondeckungGleich)
        {
            muDBetondeckung = BewForm.Betondeckung;
        }
        else if (BewForm.BetondeckungArray != null)
        {
            if (BewForm.BetondeckungArray.Length > 0)
            {
                muDBetondeckung = ((BetondeckungX)BewForm.BetondeckungArray[0]).Betondeckung_X;
            }
            else
            {
                muDBetondeckung = BewForm.Betondeckung;
            }
        }
        else
        {
            muDBetondeckung = BewForm.Betondeckung;
        }
        return muDBetondeckung;
    }

    /// <summary>
    /// Returns the array entry at index only when 0 &lt;= index &lt; length and BetondeckungGleich
    /// is false. Every other case returns the scalar Betondeckung, so a set Gleich flag always
    /// gives the scalar. Example: with 3 entries, index 3 or -1 returns the scalar, and index 1
    /// returns entry 1.
    /// </summary>
    internal static unsafe double CNP_FFBew2000_View_GetBetondeckung(CNP_FFBew2000_View* b, int index)
    {
        PG_BewExpForm_Data BewForm;
        double muDBetondeckung;
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        BewForm = (PG_BewExpForm_Data)((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0];
        // A null array counts as length 0. No index then passes the range test, and the scalar is
        // used.
        int num = BewForm.BetondeckungArray != null ? BewForm.BetondeckungArray.Length : 0;
        if ((index >= 0) && (index < num))
        {
            if (BewForm.BetondeckungGleich)
            {
                muDBetondeckung = BewForm.Betondeckung;
            }
            else
            {
                muDBetondeckung = ((BetondeckungX)BewForm.BetondeckungArray[index]).Betondeckung_X;
            }
        }
        else
        {
            muDBetondeckung = BewForm.Betondeckung;
        }
        return muDBetondeckung;
    }

    /// <summary>
    /// Copies the start and end hook-angle types from the native polygon data into HakenwinkelAnf
    /// and HakenwinkelEnd. Std90 writes 0.0 and Std135 writes 2000000.0. Any other type leaves the
    /// field as it was.
    /// </summary>
    internal static unsafe void CNP_FFBew2000_View_SetHakenwinkel(CNP_FFBew2000_View* b, CBewFormPol* BewFormPol)
    {
        PG_BewBaseForm_Data BewForm;
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        BewForm = (PG_BewBaseForm_Data)((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0];
        // The polygon pointer is reinterpreted as CBewFormPolDat*, and the getter is called again
        // in the else-if branch, so it may be read twice.
        if (Module1.CBewFormPolDat_GetStartHookAngleTyp((CBewFormPolDat*)BewFormPol) == HookAngleTyp.Std90)
        {
            BewForm.HakenwinkelAnf = 0.0;
        }
        else if (Module1.CBewFormPolDat_GetStartHookAngleTyp((CBewFormPolDat*)BewFormPol) == HookAngleTyp.Std135)
        {
            BewForm.HakenwinkelAnf = 2000000.0;
        }
        // The end hook follows the same rule as the start hook, and it is read separately through
        // CBewFormPolDat_GetEndHookAngleTyp.
        if (Module1.CBewFormPolDat_GetEndHookAngleTyp((CBewFormPolDat*)BewFormPol) == HookAngleTyp.Std90)
        {
            BewForm.HakenwinkelEnd = 0.0;
        }
        else if (Module1.CBewFormPolDat_GetEndHookAngleTyp((CBewFormPolDat*)BewFormPol)  == HookAngleTyp.Std135)
        {
            BewForm.HakenwinkelEnd = 2000000.0;
        }
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CNP_FFBew2000_View_GetBetondeckungGleich(CNP_FFBew2000_View* b)
    {
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        return ((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].BetondeckungGleich;
    }

    /// <summary>
    /// The four named SchenkelTyp values map one to one. Every other value, including unknown ones,
    /// maps to ESCHENKEL_KEIN.
    /// </summary>
    internal static unsafe ESchenkelTyp CNP_FFBew2000_View_ToESchenkelTyp(CNP_FFBew2000_View* b, SchenkelTyp typ)
    {
        if (typ == SchenkelTyp.TYP_SCHENKEL_RECHTS)
        {
            return ESchenkelTyp.ESCHENKEL_RECHTS;
        }
        if (typ == SchenkelTyp.TYP_SCHENKEL_LINKS)
        {
            return ESchenkelTyp.ESCHENKEL_LINKS;
        }
        if (typ == SchenkelTyp.TYP_SCHENKELECKE_RECHTS)
        {
            return ESchenkelTyp.ESCHENKELECKE_RECHTS;
        }
        return (typ == SchenkelTyp.TYP_SCHENKELECKE_LINKS) ? ESchenkelTyp.ESCHENKELECKE_LINKS : ESchenkelTyp.ESCHENKEL_KEIN;
    }

    internal static unsafe EEckTyp CNP_FFBew2000_View_ToEEckTyp(CNP_FFBew2000_View* b, EckTyp typ)
    {
        // Only ECKTYP_KONTUREN maps to EECKTYP_KONTUREN; every other EckTyp becomes
        // EECKTYP_NORMAL.
        return typ == EckTyp.ECKTYP_KONTUREN ? EEckTyp.EECKTYP_KONTUREN : EEckTyp.EECKTYP_NORMAL;
    }

    /// <summary>
    /// Changes the data first and then refreshes the tree and tab pages, so the UI shows the added
    /// state. The control is fetched twice from the same site: once kept as ff for the refresh, and
    /// once to reach the data.
    /// </summary>
    internal static unsafe void CNP_FFBew2000_View_SchenkelAddieren(CNP_FFBew2000_View* b)
    {
        NP_FFBew2000_UC ff;
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        ff = (NP_FFBew2000_UC)pUserControl;
        CWinFormsControlSite* pSite2 = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl2 = null;
		if (pSite2 != null)
		{
			pUserControl2 = Module1.CWinFormsControlSite_GetControl(pSite2);
		}
    
        ((PG_BewFreieForm_Data)((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl2))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0]).SchenkelAddieren();
        ff.RefreshTreeAndTabPages();
    }

    /// <summary>
    /// Restores the free-form variables on Position[0] and then refreshes the tree and tab pages.
    /// The data step runs before the refresh, so the refreshed UI shows the restored values.
    /// </summary>
    internal static unsafe void CNP_FFBew2000_View_RestoreVariables(CNP_FFBew2000_View* b)
    {
        NP_FFBew2000_UC ff;
        CWinFormsControlSite* pSite2 = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl2 = null;
		if (pSite2 != null)
		{
			pUserControl2 = Module1.CWinFormsControlSite_GetControl(pSite2);
		}
        ((PG_BewFreieForm_Data)((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl2))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0]).RestoreVariables();
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}

        ff = (NP_FFBew2000_UC)pUserControl;
        ff.RefreshTreeAndTabPages();
    }

    internal static unsafe void CNP_FFBew2000_View_AufbiegungDlgBerueksichtigen(CNP_FFBew2000_View* b, object sender, AufbiegungDlgForSchenkel_EventArgs args)
    {
        int index;
        int num2;
        double laenge;

        index = args.index;
        // The upper bound is eqp applied to (the int at offset 220 + 20), minus one. Example: if
        // eqp returns 5, only indices 1 to 4 are handled, and anything outside that range is
        // ignored silently.
        num2 = Module1.eqp(*((int*)((byte*)b + 220)) + 20) - 1;
        if ((index >= 1) && (index <= num2))
        {
            laenge = args.laenge;
            // aufbiegung chooses between the two native setters. SetKroepfung also receives the
            // Kröpfung length and height from the event args.
            if (args.aufbiegung)
            {
                Module1.SetAufbiegung(*((int*)((byte*)b + 220)), index, laenge);
            }
            else
            {
                Module1.SetKroepfung(*((int*)((byte*)b + 220)), index, laenge, args.kroepfungLaenge, args.hoehe);
            }
        }
    }

    internal static unsafe void CNP_FFBew2000_View_ToggleWechselnBetondeck(CNP_FFBew2000_View* b)
    {
        PG_BewFreieForm_Data BewForm;

        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        BewForm = (PG_BewFreieForm_Data)((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0];
        // Inverts the m_WechselnBetondeck_n flag on the Schenkel data of Position[0], so two calls
        // restore the original value.
        bool isWechselnBetondeck = !BewForm.Schenkel.SchenkelData_n.m_WechselnBetondeck_n;
        BewForm.Schenkel.SchenkelData_n.m_WechselnBetondeck_n = isWechselnBetondeck;
    }

    /// <summary>
    /// Returns the current Schenkel number of Position[0], which must be a PG_BewFreieForm_Data.
    /// </summary>
    internal static unsafe int CNP_FFBew2000_View_GetSchenkelNummer(CNP_FFBew2000_View* b)
    {
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 172);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        return ((PG_BewFreieForm_Data)((PG_FFBew2000_Data)((Dormebex.DordaVik.UserControls.Palette_UserControl)((NP_FFBew2000_UC)(pUserControl))).DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0]).Schenkel.SchenkelNummer;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CString_Equals(ATL.CStringT* str1, sbyte* psz2)
    {
        // A result of zero from CString_Compare means the strings match. CString_Equals tests for
        // equality and CString_NotEquals for inequality.
        return Module1.CString_Compare(str1, psz2) == 0;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool CString_NotEquals(ATL.CStringT* str1, sbyte* psz2)
    {
        return Module1.CString_Compare(str1, psz2) != 0;
    }

    /// <summary>
    /// Reads the begin pointer at offset 4 and the end pointer at offset 8. The element count is
    /// (end - begin) &gt;&gt; 2, because each element is a 4-byte pointer slot. Example: begin 4096
    /// and end 4108 give 12 bytes, so 3 elements. A null begin gives 0.
    /// </summary>
    internal static unsafe uint vector_size(std.DBObjectPtrVector* b)
    {
        int* h;
        uint result = (uint)(*(int*)((byte*)b + 4));
        int num;
        if (result == 0u)
        {
            num = 0;
        }
        else
        {
            h = (int*)((byte*)b + 8);
            num = (*h - (int)result) >> 2;
        }
        return (uint)num;
    }

    /// <summary>
    /// Uses the same begin/end test as vector_size. A null begin, or _Pos at or past the count,
    /// goes to _invalid_parameter_noinfo. The address is begin + _Pos * 4; for example, begin 4096
    /// and _Pos 2 give 4104.
    /// </summary>
    internal static unsafe DBObjectPtr* vector_at(std.DBObjectPtrVector* b, uint _Pos)
    {
        uint num2 = (uint)(*(int*)((byte*)b + 4));
        if ((num2 == 0u) || (_Pos >= (uint)((*(int*)((byte*)b + 8) - (int)num2) >> 2)))
        {
            _invalid_parameter_noinfo();
        }
        return (DBObjectPtr*)((int)(_Pos * 4u) + *((int*)((byte*)b + 4)));
    }

    /// <summary>
    /// Releases the held reference when the stored pointer is non-zero. The field itself is not
    /// cleared afterwards.
    /// </summary>
    internal static unsafe void BarsDefinitionNormalStylePtr_Destruct(BarsDefinitionNormalStylePtr* b)
    {
        uint ptr = (uint)(*(int*)b);
        if (ptr != 0)
        {
            CNOI_BaseRefCount_Release(ptr);
        }
    }

    /// <summary>
    /// The target field is zeroed first, so the release test after AddRef finds 0 and never
    /// releases. Both pointers then share the object, and its count is one higher. A null source
    /// leaves the target null without any AddRef.
    /// </summary>
    internal static unsafe BarsDefinitionNormalStylePtr* BarsDefinitionNormalStylePtr_CopyConstruct(BarsDefinitionNormalStylePtr* b, BarsDefinitionNormalStylePtr* other)
    {
        *(int*)b = 0;
        CNOI_ENG_BarsDefinitionNormalStyle* other_pRep = *(CNOI_ENG_BarsDefinitionNormalStyle**)other;
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
            uint ptr = (uint)(*((int*)b));
            if (ptr != 0)
            {
                CNOI_BaseRefCount_Release(ptr);
            }
        }
        *(CNOI_ENG_BarsDefinitionNormalStyle**)b = other_pRep;
        return b;
    }

    /// <summary>
    /// Releases the reference in the first field of b when it is non-zero, in the same way as
    /// BarsDefinitionNormalStylePtr_Destruct.
    /// </summary>
    internal static unsafe void RefPtr_Destruct(lu* b)
    {
        uint ptr = (uint)(*(int*)b);
        if (ptr != 0)
        {
            CNOI_BaseRefCount_Release(ptr);
        }
    }

    /// <summary>
    /// Same copy pattern as BarsDefinitionNormalStylePtr_CopyConstruct, applied to a CNOI_ENG_View
    /// pointer.
    /// </summary>
    internal static unsafe EngViewPtr* EngViewPtr_CopyConstruct(EngViewPtr* b, EngViewPtr* other)
    {
        *(int*)b = 0;
        CNOI_ENG_View* other_pRep = *(CNOI_ENG_View**)other;
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
            uint ptr = (uint)(*((int*)b));
            if (ptr != 0)
            {
                CNOI_BaseRefCount_Release(ptr);
            }
        }
        *(CNOI_ENG_View**)b = other_pRep;
        return b;
    }

    /// <summary>
    /// Same copy pattern as BarsDefinitionNormalStylePtr_CopyConstruct, applied to a
    /// CNOI_BasisAssocViewRepresentation pointer.
    /// </summary>
    internal static unsafe AssocViewRepresentationPtr* AssocViewRepresentationPtr_CopyConstruct(AssocViewRepresentationPtr* b, AssocViewRepresentationPtr* other)
    {
        *(int*)b = 0;
        CNOI_BasisAssocViewRepresentation* other_pRep = *(CNOI_BasisAssocViewRepresentation**)other;
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
            uint ptr = (uint)(*((int*)b));
            if (ptr != 0)
            {
                CNOI_BaseRefCount_Release(ptr);
            }
        }
        *(CNOI_BasisAssocViewRepresentation**)b = other_pRep;
        return b;
    }

    /// <summary>
    /// Turns the stored int back into a GCHandle and returns its Target as CWinFormsEventsHelper. A
    /// handle whose target is another type throws InvalidCastException. cpe below has the same
    /// code.
    /// </summary>
    internal static unsafe CWinFormsEventsHelper cpd(EventsHelperHandle* b)
    {
        CWinFormsEventsHelper result;
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        result = ((CWinFormsEventsHelper)gchandle.Target);
        return result;
    }

    internal static unsafe CWinFormsEventsHelper cpe(EventsHelperHandle* b)
    {
        CWinFormsEventsHelper result;
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        result = ((CWinFormsEventsHelper)gchandle.Target);
        return result;
    }

    internal static unsafe TypeHandle* TypeHandle_Construct(TypeHandle* b, Type t)
    {
        // A normal (non-pinned) handle is allocated and its value is kept in the native field. It
        // stays alive until TypeHandle_Destruct frees it.
        IntPtr value = (IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(t);
        *(int*)b = (int)value.ToPointer();
        return b;
    }

    /// <summary>
    /// Frees the handle and writes 0 so that the field no longer holds a freed handle value. A
    /// second Destruct would convert a zero IntPtr to GCHandle, which throws
    /// InvalidOperationException.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void TypeHandle_Destruct(TypeHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        gchandle.Free();
        *(int*)b = 0;
    }

    /// <summary>
    /// Retargets the existing handle in place without allocating, so TypeHandle_Construct must have
    /// run first.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe TypeHandle* TypeHandle_Assign(TypeHandle* b, Type t)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        gchandle.Target = t;
        return b;
    }

    internal static unsafe Type TypeHandle_GetTarget(TypeHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        return (Type)gchandle.Target;
    }

    /// <summary>
    /// Allocates the handle with a null target, so the field holds a valid handle before any
    /// delegate is stored. DelegateHandle_Destruct frees and zeroes it.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe DelegateHandle* DelegateHandle_Construct(DelegateHandle* b)
    {
        IntPtr value = (IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(null);
        *(int*)b = (int)value.ToPointer();
        return b;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void DelegateHandle_Destruct(DelegateHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        gchandle.Free();
        *(int*)b = 0;
    }

    /// <summary>
    /// Creates the proxy lazily. The factory's handle is at offset 4, and when its Target is null,
    /// a proxy bound to pNativeTarget is stored. Later calls return that first proxy even if a
    /// different pNativeTarget is passed.
    /// </summary>
    internal static unsafe CNP__View.delegate_proxy_type CNP__View_GetDelegateProxy(msclr.delegate_map.@internal.DelegateProxyFactory_PaletteView* b, CNP__View* pNativeTarget)
    {
        CNP__View.delegate_proxy_type h = null;
        IntPtr ptr = new System.IntPtr(*(int*)((byte*)b + 4));
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        if (gchandle.Target == null)
        {
            CNP__View.delegate_proxy_type def = new CNP__View.delegate_proxy_type(pNativeTarget);
            ptr = new System.IntPtr(*(int*)((byte*)b + 4));
            gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
            gchandle.Target = def;
        }
        ptr = new System.IntPtr(*(int*)((byte*)b + 4));
        gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        h = ((CNP__View.delegate_proxy_type)gchandle.Target);
        return h;
    }

    /// <summary>
    /// Same lazy creation as CNP__View_GetDelegateProxy, for the FFBew2000 view proxy type.
    /// </summary>
    internal static unsafe CNP_FFBew2000_View.delegate_proxy_type CNP_FFBew2000_View_GetDelegateProxy(msclr.delegate_map.@internal.DelegateProxyFactory_FFBew2000View* b, CNP_FFBew2000_View* pNativeTarget)
    {
        CNP_FFBew2000_View.delegate_proxy_type h = null;
        IntPtr ptr = new System.IntPtr(*(int*)((byte*)b + 4));
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        if (gchandle.Target == null)
        {
            CNP_FFBew2000_View.delegate_proxy_type def = new CNP_FFBew2000_View.delegate_proxy_type(pNativeTarget);
            ptr = new System.IntPtr(*(int*)((byte*)b + 4));
            gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
            gchandle.Target = def;
        }
        ptr = new System.IntPtr(*(int*)((byte*)b + 4));
        gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        h = ((CNP_FFBew2000_View.delegate_proxy_type)gchandle.Target);
        return h;
    }

    /// <summary>
    /// Returns the stored raw pool pointer without adding a reference, so the caller does not own
    /// it.
    /// </summary>
    internal static unsafe INOI_Pool* PoolPtr_GetPointer(PoolPtr* b)
    {
        return *(INOI_Pool**)b;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool PoolPtr_IsValid(PoolPtr* b)
    {
        bool result;
        // Valid means only that the stored pointer is non-zero.
        if (0 == *(int*)b)
        {
            result = false;
        }
        else
        {
            result = true;
        }
        return result;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool BarsDefinitionNormalStylePtr_IsNull(BarsDefinitionNormalStylePtr* b)
    {
        return *(int*)b == 0;
    }

    /// <summary>
    /// AddRef runs on the new object before Release on the old one. Assigning the pointer that is
    /// already held therefore raises its count and lowers it again, and never drops it to zero in
    /// between. A null argument just releases the old object and stores null.
    /// </summary>
    internal static unsafe void BarsDefinitionNormalStylePtr_AssignPointer(BarsDefinitionNormalStylePtr* b, CNOI_ENG_BarsDefinitionNormalStyle* other_pRep)
    {
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
        }
        uint ptr = (uint)(*((int*)b));
        if (ptr != 0)
        {
            CNOI_BaseRefCount_Release(ptr);
        }
        *(CNOI_ENG_BarsDefinitionNormalStyle**)b = other_pRep;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool RefPtr_IsNull(lu* b)
    {
        return *(int*)b == 0;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool RefPtr_IsNull(lv* b)
    {
        return *(int*)b == 0;
    }

    /// <summary>
    /// Same AddRef-then-Release order as BarsDefinitionNormalStylePtr_AssignPointer, for
    /// CNOI_ENG_View.
    /// </summary>
    internal static unsafe void EngViewPtr_AssignPointer(EngViewPtr* b, CNOI_ENG_View* other_pRep)
    {
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
        }
        uint ptr = (uint)(*((int*)b));
        if (ptr != 0)
        {
            CNOI_BaseRefCount_Release(ptr);
        }
        *(CNOI_ENG_View**)b = other_pRep;
    }

    /// <summary>
    /// Same AddRef-then-Release order as BarsDefinitionNormalStylePtr_AssignPointer, for
    /// CNOI_BasisAssocViewRepresentation.
    /// </summary>
    internal static unsafe void AssocViewRepresentationPtr_AssignPointer(AssocViewRepresentationPtr* b, CNOI_BasisAssocViewRepresentation* other_pRep)
    {
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
        }
        uint ptr = (uint)(*((int*)b));
        if (ptr != 0)
        {
            CNOI_BaseRefCount_Release(ptr);
        }
        *(CNOI_BasisAssocViewRepresentation**)b = other_pRep;
    }

    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)]
    internal static unsafe bool DBObjectPtr_IsNull(DBObjectPtr* b)
    {
        return *(int*)b == 0;
    }

    /// <summary>
    /// Allocates a handle with a null target; ViewProxyHandle_Assign later stores the proxy in it.
    /// cqh and cqi read the target back with the same code.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe ViewProxyHandle* ViewProxyHandle_Construct(ViewProxyHandle* b)
    {
        IntPtr value = (IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(null);
        *(int*)b = (int)value.ToPointer();
        return b;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void ViewProxyHandle_Destruct(ViewProxyHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        gchandle.Free();
        *(int*)b = 0;
    }

    /// <summary>
    /// Replaces the target of the existing handle without allocating, so ViewProxyHandle_Construct
    /// must precede it.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe ViewProxyHandle* ViewProxyHandle_Assign(ViewProxyHandle* b, CNP__View.delegate_proxy_type t)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        gchandle.Target = t;
        return b;
    }

    internal static unsafe CNP__View.delegate_proxy_type cqh(ViewProxyHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        return (CNP__View.delegate_proxy_type)gchandle.Target;
    }

    internal static unsafe CNP__View.delegate_proxy_type cqi(ViewProxyHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        return (CNP__View.delegate_proxy_type)gchandle.Target;
    }

    /// <summary>
    /// Same handle lifecycle as ViewProxyHandle: allocate with null here, Assign the FFBew2000
    /// proxy later, and free and zero in Destruct. cqm and cqn read the target back identically.
    /// </summary>
    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe FFBew2000ViewProxyHandle* FFBew2000ViewProxyHandle_Construct(FFBew2000ViewProxyHandle* b)
    {
        IntPtr value = (IntPtr)System.Runtime.InteropServices.GCHandle.Alloc(null);
        *(int*)b = (int)value.ToPointer();
        return b;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe void FFBew2000ViewProxyHandle_Destruct(FFBew2000ViewProxyHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        gchandle.Free();
        *(int*)b = 0;
    }

    [System.Diagnostics.DebuggerStepThrough]
    internal static unsafe FFBew2000ViewProxyHandle* FFBew2000ViewProxyHandle_Assign(FFBew2000ViewProxyHandle* b, CNP_FFBew2000_View.delegate_proxy_type t)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        gchandle.Target = t;
        return b;
    }

    internal static unsafe CNP_FFBew2000_View.delegate_proxy_type cqm(FFBew2000ViewProxyHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        return (CNP_FFBew2000_View.delegate_proxy_type)gchandle.Target;
    }

    internal static unsafe CNP_FFBew2000_View.delegate_proxy_type cqn(FFBew2000ViewProxyHandle* b)
    {
        IntPtr ptr = new System.IntPtr(*(int*)b);
        System.Runtime.InteropServices.GCHandle gchandle = (System.Runtime.InteropServices.GCHandle)ptr;
        return (CNP_FFBew2000_View.delegate_proxy_type)gchandle.Target;
    }

    /// <summary>
    /// Returns the int at byte offset 8 of b; cqq does the same for its own type.
    /// </summary>
    internal static unsafe int cqp(nz* b)
    {
        return *(int*)((byte*)b + 8);
    }

    internal static unsafe int cqq(oa* b)
    {
        return *(int*)((byte*)b + 8);
    }

    internal static unsafe Control CWinFormsControl_GetControl(jz* b)
    {
        // Here the site pointer is read from offset 80 rather than 172. A null site returns a null
        // Control.
        CWinFormsControlSite* pSite = *(CWinFormsControlSite**)((byte*)b + 80);
		Control pUserControl = null;
		if (pSite != null)
		{
			pUserControl = Module1.CWinFormsControlSite_GetControl(pSite);
		}
        return pUserControl;
    }

    /// <summary>
    /// Same AddRef-then-Release order as the other AssignPointer helpers, for CNOI_DBObject.
    /// vector_at returns slots that this can fill.
    /// </summary>
    internal static unsafe void DBObjectPtr_AssignPointer(DBObjectPtr* b, CNOI_DBObject* other_pRep)
    {
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
        }
        uint ptr = (uint)(*((int*)b));
        if (ptr != 0)
        {
            CNOI_BaseRefCount_Release(ptr);
        }
        *(CNOI_DBObject**)b = other_pRep;
    }

    /// <summary>
    /// Same copy pattern as the other CopyConstruct helpers: zero first, AddRef the source object,
    /// then share it.
    /// </summary>
    internal static unsafe DBObjectPtr* DBObjectPtr_CopyConstruct(DBObjectPtr* b, DBObjectPtr* other)
    {
        *(int*)b = 0;
        CNOI_DBObject* other_pRep = *(CNOI_DBObject**)other;
        if (other_pRep != null)
        {
            CNOI_BaseRefCount_AddRef((CNOI_BaseRefCount*)other_pRep);
            uint ptr = (uint)(*((int*)b));
            if (ptr != 0)
            {
                CNOI_BaseRefCount_Release(ptr);
            }
        }
        *(CNOI_DBObject**)b = other_pRep;
        return b;
    }

    internal static unsafe void CWnd_Enable(CWnd* b)
    {
        // The int at offset 32 is passed to EnableWindow as the window handle, with 1 to enable.
        // CWnd_Disable passes 0.
        EnableWindow(*(int*)((byte*)b + 32), 1);
    }

    internal static unsafe void CWnd_Disable(CWnd* b)
    {
        EnableWindow(*(int*)((byte*)b + 32), 0);
    }

    internal static unsafe void CWnd_DoDataExchange(CWnd* b, CDataExchange* pDX)
    {
    }

    internal static unsafe void CObject_Dump(CObject* b, CDumpContext* dc)
    {
    }

    internal static unsafe void CObject_AssertValid(CObject* b)
    {
    }

    internal static unsafe void CObject_Serialize(CObject* b, CArchive* ar)
    {
    }

    /// <summary>
    /// Returns the application-wide string manager that MFC provides.
    /// </summary>
    internal static unsafe ATL.IAtlStringMgr* StrTraitMFC_GetDefaultManager()
    {
        return AfxGetStringManager();
    }

    internal static unsafe int CWnd_RedrawWindow(CWnd* b, tagRECT* lpRectUpdate, CRgn* prgnUpdate, uint flags)
    {
        HRGN__* hRgn;

        // A null CRgn becomes a null HRGN, which lets RedrawWindow treat the update area as given
        // by the rectangle or flags alone. Otherwise the region handle at offset 4 of the CRgn is
        // used.
        if (prgnUpdate == null)
        {
            hRgn = (HRGN__*)0;
        }
        else
        {
            hRgn = *((HRGN__**)((byte*)prgnUpdate + 4));
        }
        return RedrawWindow(*(int*)((byte*)b + 32), lpRectUpdate, hRgn, flags);
    }

    internal static unsafe void* CGdiObject_GetSafeHandle(CGdiObject* b)
    {
        void* handle;

        // A null GDI object yields a null handle instead of a dereference. Otherwise the handle
        // stored at offset 4 is returned.
        if (b == null)
        {
            handle = (void*)0;
        }
        else
        {
            handle = *((void**)((byte*)b + 4));
        }
        return handle;
    }

    /// <summary>
    /// Widens to double, takes Math.Abs and narrows back. The result is exact, because the absolute
    /// value of a float is itself a float. fabsf has the same code.
    /// </summary>
    internal static float fabs(float _X)
    {
        return (float)System.Math.Abs((double)_X);
	}

    internal static float fabsf(float _X)
    {
        return (float)System.Math.Abs((double)_X);
	}

    internal static double abs(double _X)
    {
        return System.Math.Abs(_X);
	}

    internal static unsafe int CObArray_Add(CObArray* b, CObject* newElement)
    {
        // The current size at offset 8 is the next free index, so SetAtGrow appends there.
        // Example: an array of size 3 stores the element at 3 and returns 3.
        int num = *(int*)((byte*)b + 8);
        CObArray_SetAtGrow(b, num, newElement);
        return num;
    }

    internal static unsafe CDocument* CView_GetDocument(CView* b)
    {
        // Returns the document pointer stored at offset 84 of the view, with no check for null.
        return *(CDocument**)((byte*)b + 84);
    }

    internal static unsafe void CObArray_RemoveAll(CObArray* b)
    {
        // SetSize to 0 removes all elements. In MFC, a grow-by of -1 keeps the array's current
        // growth setting.
        CObArray_SetSize(b, 0, -1);
    }

    internal static unsafe void* CObject_operator_new(uint nSize)
    {
        return @new(nSize);
    }

    /// <summary>
    /// Reads the same size field at offset 8 that CObArray_Add uses as its insertion index.
    /// </summary>
    internal static unsafe int CObArray_GetSize(CObArray* b)
    {
        return *(int*)((byte*)b + 8);
    }

    internal static unsafe void CObject_operator_delete(void* p)
    {
        delete(p);
    }
}
