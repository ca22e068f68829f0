/*
 * Connects native view code to a hosted managed control, and supplies a few COM helpers. The
 * helpers declare oleaut32 and kernel32 imports, raise an error for failing HRESULTs, share a
 * string data block by atomically bumping its counter, and deep-copy a VARIANT. Each View_ method
 * takes a MivoZo_View pointer and reads the CWinFormsControlSite pointer stored 172 bytes into it.
 * It gets the hosted control through CWinFormsControlSite_GetControl, casts it to
 * NemAll_FemPlatteUC, and passes its arguments through unchanged, returning the control's result.
 * Nothing is cached here, so the control must already be hosted in the view before any View_
 * method is called.
 */
using System.Runtime.InteropServices;
using System.Security;
using Dormebex.NemAll_FemPlatte;

internal unsafe partial class Module1
{
    /// <summary>
    /// PreserveSig=true hands back the HRESULT as a plain int instead of throwing, so callers such
    /// as _variant_t_ctor test it for a negative value themselves. SetLastError makes the marshaler
    /// capture the Win32 last-error code right after the call.
    /// </summary>
    [DllImport("oleaut32.dll", ExactSpelling = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    public unsafe static extern int VariantCopy(tagVARIANT* pvargDest, tagVARIANT* pvargSrc);

    /// <summary>
    /// VariantInit marks a variant as VT_EMPTY without freeing anything, which prepares raw
    /// destination memory for VariantCopy.
    /// </summary>
    [DllImport("oleaut32.dll", ExactSpelling = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    public unsafe static extern void VariantInit(tagVARIANT* pvarg);

    /// <summary>
    /// Receives a failing HRESULT from _com_util_CheckError and _variant_t_ctor; in this code it is
    /// only ever reached with a negative value.
    /// </summary>
    [SuppressUnmanagedCodeSecurity]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged | System.Runtime.CompilerServices.MethodImplOptions.PreserveSig)]
    public unsafe static extern void _com_issue_error(int hr);
    /// <summary>
    /// Atomically adds one to the 32-bit value at Addend and returns the new value. The string
    /// helpers below use it on the counter inside a shared data block.
    /// </summary>
    [DllImport("kernel32.dll", ExactSpelling = true, CallingConvention = CallingConvention.StdCall, PreserveSig = true, SetLastError = true)]
    [SuppressUnmanagedCodeSecurity]
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Unmanaged)]
    public unsafe static extern int InterlockedIncrement(int* Addend);

    // class _com_error
    internal static void _com_util_CheckError(int hr)
    {
        // An HRESULT signals failure when its sign bit is set, so every negative int is passed on.
        // For example, 0x80004005 read as an int is -2147467259 and is raised, while S_OK (0) and
        // S_FALSE (1) return silently.
        if (hr < 0)
        {
            _com_issue_error(hr);
        }
    }

    // class _bstr_t
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe _bstr_t* _bstr_t_ctor(_bstr_t* b, _bstr_t* s)
    {
        // The first 4 bytes of a _bstr_t hold the handle of its shared data block, read here as an
        // int. Copying the handle makes b refer to the same block as s; no string characters are
        // copied.
        int v = *(int*)(s);
        *(int*)(b) = v;
        // A zero handle means an empty _bstr_t with no block. There is then no counter to bump,
        // and b ends up empty as well.
        if (v != 0)
        {
            // The counter sits 8 bytes into the block. For a block at 0x1000 whose count is 1, the
            // int at 0x1008 becomes 2, recording that two _bstr_t values now share it.
            InterlockedIncrement((int*)(v + 8));
        }
        // Returns b, the way a C++ constructor yields this, so the caller can use the new object
        // at once.
        return (_bstr_t*)(b);

    }

    /// <summary>
    /// Adds a share to the block that an existing _bstr_t already holds, using the same 4-byte
    /// handle and +8 counter offset as _bstr_t_ctor.
    /// </summary>
    internal static unsafe void _bstr_t_AddRef(_bstr_t* b)
    {
        // The handle is read as unsigned so that the +8u offset sum stays unsigned. A handle of 0
        // skips the increment entirely.
        uint v = *(uint*)(b);
        if (v != 0u)
        {
            InterlockedIncrement((int*)(v + 8u));
        }
    }

    /// <summary>
    /// Works on the data block itself, not on a _bstr_t. It increments the counter at offset 8 and
    /// returns the value read back from it, for example 3 becomes 4 and 4 is returned. There is no
    /// zero check, so b must point at a real block.
    /// </summary>
    internal static unsafe uint _bstr_t_Data_t_AddRef(_bstr_t.Data_t* b)
    {
        _bstr_t.Data_t* v = (_bstr_t.Data_t*)((byte*)(b) + 8);
        InterlockedIncrement((int*)(v));
        return *(uint*)(v);
    }

    // class _variant_t
    [System.Runtime.CompilerServices.SpecialName]
    internal static unsafe _variant_t* _variant_t_ctor(_variant_t* b, _variant_t* varSrc)
    {
        int h;
        // VariantCopy frees whatever the destination already holds before copying. Setting b to
        // VT_EMPTY first keeps leftover bytes in the new object from being taken as a variant to
        // release.
        VariantInit((tagVARIANT*)(b));
        // VariantCopy deep-copies varSrc into b: a BSTR is duplicated and an interface pointer
        // gets AddRef. It reports the outcome as an HRESULT.
        h = VariantCopy((tagVARIANT*)(b), (tagVARIANT*)(varSrc));
        // Uses the same negative-means-failure rule as _com_util_CheckError, tested inline so the
        // COM error is raised from here.
        if ((h < 0))
        {
            _com_issue_error(h);
        }
        return (_variant_t*)(b);
    }
    internal static unsafe void chx(MivoZo_View* b, int type)
    {
    }

    /// <summary>
    /// Shuts down the hosted palette control by calling Closing and then Palette_UserControl_Close
    /// on it.
    /// </summary>
    internal static unsafe void View_ClosePalette(MivoZo_View* b)
    {
        NemAll_FemPlatteUC p_ctrl;
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        // Offset 172 in the MivoZo_View layout holds the site of the hosted control. Every View_
        // method below reads it the same way, so all of them must change together if the native
        // view layout moves that field.
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            p_ctrl = null;
        }
        else
        {
            // CWinFormsControlSite_GetControl returns the hosted Windows Forms control as its base
            // type. The explicit cast to NemAll_FemPlatteUC throws InvalidCastException if the
            // site hosts some other control type.
            p_ctrl = ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a)));
        }

        // wichtig zum löschen des Managed Controls
        p_ctrl.Closing();
        // Runs only after Closing has returned.
        p_ctrl.Palette_UserControl_Close();
    }

    /// <summary>
    /// Passes nine values to SetWandAllPGData in the order they arrive. Zugfeder is marshaled as a
    /// single byte (U1), so native callers pass 0 or 1 in one byte rather than a 4-byte BOOL.
    /// </summary>
    internal static unsafe int View_SetWandAllPGData(MivoZo_View* b, double Dicke, int ZrichtCount, double VerschiebungZ, int WandachseCount, double VerdrWandachse, int SenkrechtCount, double VerdrSenkrecht, int MatID, [MarshalAs(UnmanagedType.U1)] bool Zugfeder)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        // The site is read from the view on each call instead of being stored, so a site that is
        // replaced in the view between calls is picked up.
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetWandAllPGData(Dicke, ZrichtCount, VerschiebungZ, WandachseCount, VerdrWandachse, SenkrechtCount, VerdrSenkrecht, MatID, Zugfeder);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetWandAllPGData(Dicke, ZrichtCount, VerschiebungZ, WandachseCount, VerdrWandachse, SenkrechtCount, VerdrSenkrecht, MatID, Zugfeder);
        }
    }



    /// <summary>
    /// Passes fourteen arguments straight through, with the boolean Zugfeder sitting between MatID
    /// and ZrichtungCount. Nothing is reordered here, so this order must match SetStuetzeAllPGData
    /// exactly.
    /// </summary>
    internal static unsafe int View_SetStuetzeAllPGData(MivoZo_View* b, int Form, double B, double D, double Bi, double Di, double Drehw, int MatID, [MarshalAs(UnmanagedType.U1)] bool Zugfeder, int ZrichtungCount, double VerschiebungZ, int XachseCount, double VerdrehungX, int YachseCount, double VerdrehungY)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetStuetzeAllPGData(Form, B, D, Bi, Di, Drehw, MatID, Zugfeder, ZrichtungCount, VerschiebungZ, XachseCount, VerdrehungX, YachseCount, VerdrehungY);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetStuetzeAllPGData(Form, B, D, Bi, Di, Drehw, MatID, Zugfeder, ZrichtungCount, VerschiebungZ, XachseCount, VerdrehungX, YachseCount, VerdrehungY);
        }
    }

    /// <summary>
    /// Hands one int and eight doubles to SetUnterzugAllPGData. No range or sign checks happen in
    /// this wrapper.
    /// </summary>
    internal static unsafe int View_SetUnterzugAllPGData(MivoZo_View* b, int Art, double B0, double D0, double Bm, double Dp, double Lt, double Lb, double BewO, double BewU)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetUnterzugAllPGData(Art, B0, D0, Bm, Dp, Lt, Lb, BewO, BewU);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetUnterzugAllPGData(Art, B0, D0, Bm, Dp, Lt, Lb, BewO, BewU);
        }
    }

    /// <summary>
    /// Has the same shape as View_SetUnterzugAllPGData plus a trailing MatID. Matching is by
    /// position only, so two swapped doubles here would compile without any warning.
    /// </summary>
    internal static unsafe int View_SetBruestungAllPGData(MivoZo_View* b, int Art, double Bo, double D0, double Bm, double D1, double Lt, double Lb, double BewO, double BewU, int MatID)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetBruestungAllPGData(Art, Bo, D0, Bm, D1, Lt, Lb, BewO, BewU, MatID);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetBruestungAllPGData(Art, Bo, D0, Bm, D1, Lt, Lb, BewO, BewU, MatID);
        }
    }
    /// <summary>
    /// Passes a single int code; this wrapper gives Typ no meaning of its own.
    /// </summary>
    internal static unsafe int View_SetAussparungAllPGData(MivoZo_View* b, int Typ)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetAussparungAllPGData(Typ);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetAussparungAllPGData(Typ);
        }
    }

    /// <summary>
    /// Passes one double to SetDickenbereichAllPGData and returns its int result.
    /// </summary>
    internal static unsafe int View_SetDickenbereichAllPGData(MivoZo_View* b, double Dicke)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetDickenbereichAllPGData(Dicke);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetDickenbereichAllPGData(Dicke);
        }
    }

    /// <summary>
    /// Passes one double, Ziffer, on unchanged; no range check happens here.
    /// </summary>
    internal static unsafe int View_SetBettungsbereichAllPGData(MivoZo_View* b, double Ziffer)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetBettungsbereichAllPGData(Ziffer);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetBettungsbereichAllPGData(Ziffer);
        }
    }

    /// <summary>
    /// Winkel is passed exactly as received, with no unit conversion or normalization in this
    /// wrapper.
    /// </summary>
    internal static unsafe int View_SetTragrichtungAllPGData(MivoZo_View* b, double Winkel)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetTragrichtungAllPGData(Winkel);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetTragrichtungAllPGData(Winkel);
        }
    }

    /// <summary>
    /// Passes eight arguments whose int positions are first (Lage), fifth (Art) and sixth (Matten),
    /// with doubles in between. Keep this pattern when changing either signature.
    /// </summary>
    internal static unsafe int View_SetBewehrungAllPGData(MivoZo_View* b, int Lage, double Winkel, double Du1, double Du2, int Art, int Matten, double As1, double As2)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetBewehrungAllPGData(Lage, Winkel, Du1, Du2, Art, Matten, As1, As2);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetBewehrungAllPGData(Lage, Winkel, Du1, Du2, Art, Matten, As1, As2);
        }
    }

    /// <summary>
    /// The five parameters are by-value copies handed on by reference, because GetNetzAllPGData
    /// declares them ref. The caller of this wrapper gets only the int result back.
    /// </summary>
    internal static unsafe int View_GetNetzAllPGData(MivoZo_View* b, double avg_length, double min_length, int itype, int calc_spots, [MarshalAs(UnmanagedType.U1)] bool schub)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).GetNetzAllPGData(ref avg_length, ref min_length, ref itype, ref calc_spots, ref schub);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).GetNetzAllPGData(ref avg_length, ref min_length, ref itype, ref calc_spots, ref schub);
        }
    }

    /// <summary>
    /// Passes four doubles. The Set and Add forwarders for each load kind below are separate calls,
    /// and this code enforces no order between them.
    /// </summary>
    internal static unsafe int View_SetPunktlastAllPGData(MivoZo_View* b, double fz, double mx, double my, double wink)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetPunktlastAllPGData(fz, mx, my, wink);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetPunktlastAllPGData(fz, mx, my, wink);
        }
    }
    /// <summary>
    /// Takes nothing but the view, so it acts on whatever state the control already holds.
    /// </summary>
    internal static unsafe int View_AddPunktlastToLastfall(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).AddPunktlastToLastfall();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).AddPunktlastToLastfall();
        }
    }

    /// <summary>
    /// As with View_GetNetzAllPGData, konst and the four doubles reach the control by reference as
    /// this wrapper's own copies; only the int result comes back.
    /// </summary>
    internal static unsafe int View_GetLinienlastAllPGData(MivoZo_View* b, [MarshalAs(UnmanagedType.U1)] bool konst, double qz, double m, double qz2, double m2)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).GetLinienlastAllPGData(ref konst, ref qz, ref m, ref qz2, ref m2);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).GetLinienlastAllPGData(ref konst, ref qz, ref m, ref qz2, ref m2);
        }
    }

    /// <summary>
    /// Takes no arguments beyond the view and returns the control's int result.
    /// </summary>
    internal static unsafe int View_AddLinienlastToLastfall(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).AddLinienlastToLastfall();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).AddLinienlastToLastfall();
        }
    }

    /// <summary>
    /// Here the boolean konst comes second, after qz, and is passed by value. This differs from
    /// View_GetLinienlastAllPGData, where konst is first and passed by reference.
    /// </summary>
    internal static unsafe int View_SetFlachenlastAllPGData(MivoZo_View* b, double qz, [MarshalAs(UnmanagedType.U1)] bool konst, double qz1, double qz2)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetFlachenlastAllPGData(qz, konst, qz1, qz2);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetFlachenlastAllPGData(qz, konst, qz1, qz2);
        }
    }

    /// <summary>
    /// Takes only the view and forwards to AddFlachenlastToLastfall.
    /// </summary>
    internal static unsafe int View_AddFlachenlastToLastfall(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).AddFlachenlastToLastfall();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).AddFlachenlastToLastfall();
        }
    }

    /// <summary>
    /// Passes two doubles in the order oben, unten.
    /// </summary>
    internal static unsafe int View_SetTemplastAllPGData(MivoZo_View* b, double oben, double unten)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetTemplastAllPGData(oben, unten);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetTemplastAllPGData(oben, unten);
        }
    }

    /// <summary>
    /// Takes only the view and returns the int from AddTemplastToLastfall.
    /// </summary>
    internal static unsafe int View_AddTemplastToLastfall(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).AddTemplastToLastfall();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).AddTemplastToLastfall();
        }
    }
    /// <summary>
    /// Passes index unchecked; any bounds handling happens inside GetLastfallIDWithIndex, not here.
    /// </summary>
    internal static unsafe int View_GetLastfallIDWithIndex(MivoZo_View* b, int index)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).GetLastfallIDWithIndex(index);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).GetLastfallIDWithIndex(index);
        }
    }

    /// <summary>
    /// The bool result is marshaled as one byte (U1), matching a native bool rather than a 4-byte
    /// BOOL.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_GetVisibilityOfLastfallWithIndex(MivoZo_View* b, int index)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).GetVisibilityOfLastfallWithIndex(index);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).GetVisibilityOfLastfallWithIndex(index);
        }
    }

    /// <summary>
    /// Looks an entry up by id instead of by index; otherwise it is the same as
    /// View_GetVisibilityOfLastfallWithIndex, including the one-byte bool return.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_GetVisibilityOfLastfallWithID(MivoZo_View* b, int id)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).GetVisibilityOfLastfallWithID(id);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).GetVisibilityOfLastfallWithID(id);
        }
    }

    /// <summary>
    /// Forwards the selected index or id as a plain int.
    /// </summary>
    internal static unsafe int View_SetSelectedLastfall(MivoZo_View* b, int m_lastfall_selected)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetSelectedLastfall(m_lastfall_selected);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetSelectedLastfall(m_lastfall_selected);
        }
    }

    /// <summary>
    /// Forwards m_actual_norm unchanged to SetActualNorm.
    /// </summary>
    internal static unsafe int View_SetActualNorm(MivoZo_View* b, int m_actual_norm)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetActualNorm(m_actual_norm);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetActualNorm(m_actual_norm);
        }
    }

    /// <summary>
    /// Passes last_id to SetLastfall_LastID with no adjustment.
    /// </summary>
    internal static unsafe int View_SetLastfall_LastID(MivoZo_View* b, int last_id)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetLastfall_LastID(last_id);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetLastfall_LastID(last_id);
        }
    }

    /// <summary>
    /// Same shape as View_SetLastfall_LastID, but aimed at SetMaterial_LastID.
    /// </summary>
    internal static unsafe int View_SetMaterial_LastID(MivoZo_View* b, int last_id)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetMaterial_LastID(last_id);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetMaterial_LastID(last_id);
        }
    }

    /// <summary>
    /// Sends lastfall_id followed by four counts in the order punkt, linien, flachen, temp. The
    /// counts are not checked for negative values here.
    /// </summary>
    internal static unsafe int View_SetLastfallLastCounts(MivoZo_View* b, int lastfall_id, int punkt, int linien, int flachen, int temp)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetLastfallLastCounts(lastfall_id, punkt, linien, flachen, temp);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetLastfallLastCounts(lastfall_id, punkt, linien, flachen, temp);
        }
    }

    /// <summary>
    /// Sends a material id plus a one-byte bool flag.
    /// </summary>
    internal static unsafe int View_SetMaterialAsUsed(MivoZo_View* b, int mat_id, [MarshalAs(UnmanagedType.U1)] bool used)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetMaterialAsUsed(mat_id, used);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetMaterialAsUsed(mat_id, used);
        }
    }

    /// <summary>
    /// Takes no arguments beyond the view and forwards to SetAllMaterialAsUnused.
    /// </summary>
    internal static unsafe int View_SetAllMaterialAsUnused(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetAllMaterialAsUnused();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetAllMaterialAsUnused();
        }
    }


    /// <summary>
    /// Forwards to DeleteLastfallList and returns its int result.
    /// </summary>
    internal static unsafe int View_DeleteLastfallList(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).DeleteLastfallList();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).DeleteLastfallList();
        }
    }

    /// <summary>
    /// Forwards to DeleteMaterialList and returns its int result.
    /// </summary>
    internal static unsafe int View_DeleteMaterialList(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).DeleteMaterialList();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).DeleteMaterialList();
        }
    }


    /// <summary>
    /// Returns the control's int color value for element_type, with no translation in this wrapper.
    /// </summary>
    internal static unsafe int View_GetActualElementColor(MivoZo_View* b, int element_type)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).GetActualElementColor(element_type);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).GetActualElementColor(element_type);
        }
    }

    /// <summary>
    /// Reads a flag from the control and returns it as a one-byte bool.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_CommonDataChanged(MivoZo_View* b)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).CommonDataChanged();
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).CommonDataChanged();
        }
    }

    /// <summary>
    /// Counterpart of View_CommonDataChanged: it sends the flag through to SetCommonDataChanged.
    /// </summary>
    internal static unsafe int View_SetCommonDataChanged(MivoZo_View* b, [MarshalAs(UnmanagedType.U1)] bool val)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetCommonDataChanged(val);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetCommonDataChanged(val);
        }
    }

    /// <summary>
    /// Passes twelve doubles in a fixed order. Nine of them come as numbered pairs (Em, Nue, Gm,
    /// Alpha), followed by Angle, Gam and Sig0; the compiler cannot catch a swap within a pair.
    /// </summary>
    internal static unsafe int View_SetMaterialkennwerte(MivoZo_View* b, double Em1, double Em2, double Nue1, double Nue2, double Gm1, double Gm2, double Wichte, double Alpha1, double Alpha2, double Angle, double Gam, double Sig0)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).SetMaterialkennwerte(Em1, Em2, Nue1, Nue2, Gm1, Gm2, Wichte, Alpha1, Alpha2, Angle, Gam, Sig0);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).SetMaterialkennwerte(Em1, Em2, Nue1, Nue2, Gm1, Gm2, Wichte, Alpha1, Alpha2, Angle, Gam, Sig0);
        }
    }

    /// <summary>
    /// The geometry forwarders that follow all take ielem first. This one returns the control's
    /// count of points for that element.
    /// </summary>
    internal static unsafe int View_Platte_GetGeoPointCount(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Platte_GetGeoPointCount(ielem);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Platte_GetGeoPointCount(ielem);
        }
    }

    /// <summary>
    /// A void forwarder; any result or error stays inside the control's Platte_ClearGeoPoints.
    /// </summary>
    internal static unsafe void View_Platte_ClearGeoPoints(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Platte_ClearGeoPoints(ielem);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Platte_ClearGeoPoints(ielem);
        }
    }

    /// <summary>
    /// Replaces the point at index for element ielem. The one-byte bool result reports the
    /// control's answer, and index is not checked here.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_Platte_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Platte_SetGeoPoint(ielem, index, x, y);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Platte_SetGeoPoint(ielem, index, x, y);
        }
    }

    /// <summary>
    /// Appends a point (x, y) to element ielem; nothing is returned.
    /// </summary>
    internal static unsafe void View_Platte_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Platte_AddGeoPoint(ielem, x, y);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Platte_AddGeoPoint(ielem, x, y);
        }
    }

    /// <summary>
    /// Passes both end points, the deltas dx and dy, the length l and the angle alfa as given.
    /// Nothing here checks that they agree with one another, for example that l matches the end
    /// points.
    /// </summary>
    internal static unsafe void View_Wand_SetGeoParams(MivoZo_View* b, int ielem, double x1, double y1, double x2, double y2, double dx, double dy, double l, double alfa)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Wand_SetGeoParams(ielem, x1, y1, x2, y2, dx, dy, l, alfa);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Wand_SetGeoParams(ielem, x1, y1, x2, y2, dx, dy, l, alfa);
        }
    }

    /// <summary>
    /// Sets a single position (x, y) for element ielem.
    /// </summary>
    internal static unsafe void View_Stuetze_SetGeoParams(MivoZo_View* b, int ielem, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Stuetze_SetGeoParams(ielem, x, y);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Stuetze_SetGeoParams(ielem, x, y);
        }
    }

    /// <summary>
    /// Has the same nine-argument layout as View_Wand_SetGeoParams, aimed at Unterzug_SetGeoParams.
    /// </summary>
    internal static unsafe void View_Unterzug_SetGeoParams(MivoZo_View* b, int ielem, double x1, double y1, double x2, double y2, double dx, double dy, double l, double alfa)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Unterzug_SetGeoParams(ielem, x1, y1, x2, y2, dx, dy, l, alfa);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Unterzug_SetGeoParams(ielem, x1, y1, x2, y2, dx, dy, l, alfa);
        }
    }

    /// <summary>
    /// Has the same argument layout again, forwarded to Bruestung_SetGeoParams.
    /// </summary>
    internal static unsafe void View_Bruestung_SetGeoParams(MivoZo_View* b, int ielem, double x1, double y1, double x2, double y2, double dx, double dy, double l, double alfa)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Bruestung_SetGeoParams(ielem, x1, y1, x2, y2, dx, dy, l, alfa);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bruestung_SetGeoParams(ielem, x1, y1, x2, y2, dx, dy, l, alfa);
        }
    }

    /// <summary>
    /// The Aussparung group repeats the Platte count, clear, set and add pattern; this call returns
    /// the point count for ielem.
    /// </summary>
    internal static unsafe int View_Aussparung_GetGeoPointCount(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Aussparung_GetGeoPointCount(ielem);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Aussparung_GetGeoPointCount(ielem);
        }
    }

    /// <summary>
    /// Clears the points of element ielem without returning anything.
    /// </summary>
    internal static unsafe void View_Aussparung_ClearGeoPoints(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Aussparung_ClearGeoPoints(ielem);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Aussparung_ClearGeoPoints(ielem);
        }
    }

    /// <summary>
    /// Overwrites one point by index and returns the control's one-byte success flag.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_Aussparung_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Aussparung_SetGeoPoint(ielem, index, x, y);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Aussparung_SetGeoPoint(ielem, index, x, y);
        }
    }

    /// <summary>
    /// Appends (x, y) to the point list of element ielem.
    /// </summary>
    internal static unsafe void View_Aussparung_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Aussparung_AddGeoPoint(ielem, x, y);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Aussparung_AddGeoPoint(ielem, x, y);
        }
    }

    /// <summary>
    /// The Dickenb group follows the same four-call pattern; this call returns the point count for
    /// ielem.
    /// </summary>
    internal static unsafe int View_Dickenb_GetGeoPointCount(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Dickenb_GetGeoPointCount(ielem);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Dickenb_GetGeoPointCount(ielem);
        }
    }

    /// <summary>
    /// Void clear for the points of element ielem.
    /// </summary>
    internal static unsafe void View_Dickenb_ClearGeoPoints(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Dickenb_ClearGeoPoints(ielem);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Dickenb_ClearGeoPoints(ielem);
        }
    }

    /// <summary>
    /// Sets the point at index and returns the control's one-byte bool.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_Dickenb_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Dickenb_SetGeoPoint(ielem, index, x, y);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Dickenb_SetGeoPoint(ielem, index, x, y);
        }
    }

    /// <summary>
    /// Adds a point to element ielem.
    /// </summary>
    internal static unsafe void View_Dickenb_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Dickenb_AddGeoPoint(ielem, x, y);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Dickenb_AddGeoPoint(ielem, x, y);
        }
    }

    /// <summary>
    /// The Bettungsb group repeats the pattern; this call returns the point count.
    /// </summary>
    internal static unsafe int View_Bettungsb_GetGeoPointCount(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Bettungsb_GetGeoPointCount(ielem);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bettungsb_GetGeoPointCount(ielem);
        }
    }

    /// <summary>
    /// Clears the point list of ielem; no result is passed back.
    /// </summary>
    internal static unsafe void View_Bettungsb_ClearGeoPoints(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Bettungsb_ClearGeoPoints(ielem);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bettungsb_ClearGeoPoints(ielem);
        }
    }

    /// <summary>
    /// Replaces the point at index; no bounds check happens here.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_Bettungsb_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Bettungsb_SetGeoPoint(ielem, index, x, y);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bettungsb_SetGeoPoint(ielem, index, x, y);
        }
    }

    /// <summary>
    /// Appends one point to ielem.
    /// </summary>
    internal static unsafe void View_Bettungsb_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Bettungsb_AddGeoPoint(ielem, x, y);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bettungsb_AddGeoPoint(ielem, x, y);
        }
    }

    /// <summary>
    /// The Bewehrung group, the last repeat of the pattern, returns the point count for ielem.
    /// </summary>
    internal static unsafe int View_Bewehrung_GetGeoPointCount(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Bewehrung_GetGeoPointCount(ielem);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bewehrung_GetGeoPointCount(ielem);
        }
    }

    /// <summary>
    /// Void clear of the points for ielem.
    /// </summary>
    internal static unsafe void View_Bewehrung_ClearGeoPoints(MivoZo_View* b, int ielem)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Bewehrung_ClearGeoPoints(ielem);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bewehrung_ClearGeoPoints(ielem);
        }
    }

    /// <summary>
    /// Sets a point by index and returns the control's success flag as one byte.
    /// </summary>
    [return: MarshalAs(UnmanagedType.U1)]
    internal static unsafe bool View_Bewehrung_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            return ((NemAll_FemPlatteUC)(null)).Bewehrung_SetGeoPoint(ielem, index, x, y);
        }
        else
        {
            return ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bewehrung_SetGeoPoint(ielem, index, x, y);
        }
    }

    /// <summary>
    /// Appends (x, y) to element ielem, the last of the geometry forwarders.
    /// </summary>
    internal static unsafe void View_Bewehrung_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
    {
        Microsoft.VisualC.MFC.CWinFormsControlSite* a;
        a = *(Microsoft.VisualC.MFC.CWinFormsControlSite**)(((byte*)(b) + 172));
        if (a == null)
        {
            ((NemAll_FemPlatteUC)(null)).Bewehrung_AddGeoPoint(ielem, x, y);
        }
        else
        {
            ((NemAll_FemPlatteUC)(CWinFormsControlSite_GetControl(a))).Bewehrung_AddGeoPoint(ielem, x, y);
        }
    }
}
