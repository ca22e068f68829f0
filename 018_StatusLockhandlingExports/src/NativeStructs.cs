// The host's native structs that the exports receive, as unsafe stand-ins with the fields the code
// reads, laid out as the host's 32-bit structs (NemGUIParameter 20 bytes, NmBtAddress 8 bytes).
// Compiled into each export's own assembly: 018 here, 019 (and 022 through 019) by a link.
using System.Runtime.InteropServices;

/// <summary>A native window (only ever used through its pointer, the window handle).</summary>
public struct HWND__
{
    public int unused;
}

/// <summary>
/// What the host hands every dialog export: its window (the dialog's owner) and the rectangle of
/// its drawing area in screen coordinates.
/// </summary>
[StructLayout(LayoutKind.Sequential, Pack = 4, Size = 20)]
public unsafe struct NemGUIParameter
{
    public int m_hWnd;
    public int m_left;
    public int m_top;
    public int m_right;
    public int m_bottom;

    public HWND__* Window()
    {
        return (HWND__*)(System.IntPtr)m_hWnd;
    }
}

/// <summary>A catalogue address: file number and entry number.</summary>
[StructLayout(LayoutKind.Sequential, Size = 8)]
public unsafe struct NmBtAddress
{
    public uint Datei;
    public uint Eintrag;

    public uint* DateiPtr()
    {
        fixed (uint* p = &Datei)
            return p;
    }

    public uint* EintragPtr()
    {
        fixed (uint* p = &Eintrag)
            return p;
    }

    /// <summary>Nonzero when no catalogue entry is chosen.</summary>
    public int IsEmpty()
    {
        return Eintrag == 0 ? 1 : 0;
    }
}
