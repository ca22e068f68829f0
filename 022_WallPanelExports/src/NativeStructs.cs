// The host's native wall-panel structs that the export receives, as unsafe stand-ins. WallPanel_Work
// reaches most of their fields by raw byte offsets of the host's 32-bit layout; the structs are
// sized as far as those offsets go. NmBtAddress, NmFtWallLayerAttributes, HWND__ and the parameter
// block are 019's (ElsatraGUIParameter is NemGUIParameter).
global using ElsatraGUIParameter = NemGUIParameter;
using System.Runtime.InteropServices;

/// <summary>One built-in part of a wall panel: active flag, catalogue address (at 8), rotations (24-40), position (48-64).</summary>
[StructLayout(LayoutKind.Explicit, Size = 72)]
public struct NmFtWallInsert_WaTa
{
    [FieldOffset(0)] public int m_Reserved;
    [FieldOffset(4)] public int m_Aktiv;
    [FieldOffset(8)] public NmBtAddress m_Einbauteil;
    [FieldOffset(24)] public double m_DrehungX;
    [FieldOffset(32)] public double m_DrehungY;
    [FieldOffset(40)] public double m_DrehungZ;
    [FieldOffset(48)] public double m_X;
    [FieldOffset(56)] public double m_Y;
    [FieldOffset(64)] public double m_Z;
}

/// <summary>The built-in parts of a wall panel (standard, plinth and facing element; wall and column side), 2096 bytes.</summary>
[StructLayout(LayoutKind.Sequential, Size = 2096)]
public struct NmFtWallInsertsCalcRules_WaTa
{
    public int m_Reserved;
}

/// <summary>The fall-protection sleeves: distances (0, 8), side (16), sleeve's catalogue address (56, 60).</summary>
[StructLayout(LayoutKind.Explicit, Size = 64)]
public struct ELSATRA_HUELSEN_ABSTURZ_PARAM
{
    [FieldOffset(0)] public double m_AbstandOben;
    [FieldOffset(8)] public double m_Abstand;
    [FieldOffset(16)] public int m_Seite;
    [FieldOffset(56)] public NmBtAddress m_Huelse;
}

/// <summary>
/// The attributes of one element of a wall panel, 120 bytes: element kind at 76 (60 solid,
/// 61 sandwich, 62 plinth, 63 facing), element type's catalogue address at 84, its layers as a
/// 32-bit array (pointer at 104, count at 108).
/// </summary>
[StructLayout(LayoutKind.Explicit, Size = 120)]
public struct NmFtWallElementAttributes
{
    [FieldOffset(76)] public int m_Elementart;
    [FieldOffset(84)] public NmBtAddress m_ElementTypKatalog;
    [FieldOffset(108)] public int m_AnzahlSchichten;
}

/// <summary>The elements of a wall panel's division (m_WallDiff).</summary>
public unsafe struct NmFtWallElementArray
{
    public NmFtWallElementAttributes* ptr;
    public int m_numofElements;

    public NmFtWallElementAttributes* get(int index)
    {
        return ptr + index;
    }
}

/// <summary>
/// The design of a wall panel: standard element height (192) and type (200), plinth (204, 208),
/// opening reference points (216, 220), facing element (224-240), joint profiles (248, 264), and
/// the division into elements (m_WallDiff, 272).
/// </summary>
[StructLayout(LayoutKind.Explicit, Size = 288)]
public struct NmFtWallDesignAttributes
{
    [FieldOffset(192)] public double m_HoeheStandardelement;
    [FieldOffset(200)] public int m_TypStandardelement;
    [FieldOffset(204)] public int m_SockelErzeugen;
    [FieldOffset(208)] public double m_HoeheSockel;
    [FieldOffset(216)] public int m_BezugspunktOeffnungOben;
    [FieldOffset(220)] public int m_BezugspunktOeffnungUnten;
    [FieldOffset(224)] public int m_VorsatzErzeugen;
    [FieldOffset(232)] public double m_UeberstandVorsatz;
    [FieldOffset(240)] public double m_FugeVorsatzSockel;
    [FieldOffset(248)] public NmBtAddress m_FugenprofilStandard;
    [FieldOffset(264)] public NmBtAddress m_FugenprofilSockel;
    [FieldOffset(272)] public NmFtWallElementArray m_WallDiff;
}
