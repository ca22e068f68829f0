// The host's native structs that the steel-profile exports receive, as unsafe stand-ins with the
// fields the exchanges read, laid out as the host's 32-bit structs (Pack 4). NemGUIParameter is the
// 20 bytes the entry points copy; NmFtWallLayerAttributes the 760 bytes 022 steps through.
// HWND__, NemGUIParameter and NmBtAddress are 018's NativeStructs.cs, compiled in here too.
using System.Runtime.InteropServices;

/// <summary>An angle in radians.</summary>
[StructLayout(LayoutKind.Sequential, Size = 8)]
public struct NmGeAngle
{
    public double m_Angle;
}

/// <summary>Calculation rules of the steel profiles of a precast element.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmFtSteelprofileCalcRules
{
    public NmBtAddress m_DurchmesserKante;
    public NmBtAddress m_DurchmesserEndkante;
    public NmBtAddress m_DurchmesserInnen;
    public int m_AuchSteelProfileBeiBiegestaebenBeachten;
    public double m_ProfileabstandBeiZweiProfile;
    public double m_Abrundungswert;
    public double m_Kuerzungswert;
    public double m_MinimumLaenge;
}

/// <summary>Calculation rules of the trimmers (Auswechslungen) around openings.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmFtTrimmerCalcRules
{
    public int m_TrimmerType;
    public NmBtAddress m_SpannrichtungProfil;
    public NmBtAddress m_SpannrichtungGitter;
    public double m_AbstandLinksSpannrichtung;
    public double m_AbstandRechtsSpannrichtung;
    public int m_AnzahlSpannrichtung;
    public double m_VerankerungLinksSpannrichtung;
    public double m_VerankerungRechtsSpannrichtung;
    public int m_VerankerungZumRand;
    public NmBtAddress m_QuerrichtungAProfil;
    public NmBtAddress m_QuerrichtungAGitter;
    public NmBtAddress m_QuerrichtungAEinbauteil;
    public double m_AbstandQuerrichtungA;
    public double m_VerankerungLinksQuerrichtungA;
    public double m_VerankerungRechtsQuerrichtungA;
    public NmBtAddress m_QuerrichtungBProfil;
    public NmBtAddress m_QuerrichtungBGitter;
    public NmBtAddress m_QuerrichtungBEinbauteil;
    public double m_AbstandQuerrichtungB;
    public double m_VerankerungLinksQuerrichtungB;
    public double m_VerankerungRechtsQuerrichtungB;
    public NmBtAddress m_ZusatzQuerrichtung;
    public int m_AnzahlZusatzQuerrichtung;
}

/// <summary>Calculation rules of the anchors and stiffening bands of a wall.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmFtWallStiffeningAnchorsCalcRules
{
    public int m_AnkerartUnten;
    public NmBtAddress m_BetonstabUnten;
    public double m_HoeheBetonstabUnten;
    public double m_BreiteBetonstabUnten;
    public NmBtAddress m_BetonblockUnten;
    public int m_AnkerbloeckeBeiteidseitsAufzugsoeffnungenGeneriren;
    public int m_AbstandANKBlockeneuOrDivisorUnten;
    public ushort m_DivisorUntenUm;
    public double m_MinDiffProfBeiBloecken;
    public int m_AnkerartOben;
    public NmBtAddress m_BetonstabOben;
    public double m_HoeheBetonstabOben;
    public double m_BreiteBetonstabOben;
    public NmBtAddress m_BetonblockOben;
    public int m_AnkerbloeckeBeiteidseitsAufzugsoeffnungenGenerirenOben;
    public int m_AbstandANKBlockeneuOrDivisorOben;
    public ushort m_DivisorObenUm;
    public double m_MinDiffProfBeiBloekenOben;
    public NmBtAddress m_Aussteifungsband;
    public ushort m_DivisorWandhoehe;
    public double m_KuerzenUm;
}

/// <summary>Calculation rules of the anchor elements of a slab.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmFtFloorAnchorsCalcRules
{
    public NmBtAddress m_Ankerelement;
    public NmGeAngle m_AngleForConstruction;
    public double m_DistanceForConstruction;
    public double m_MinimalUfKantenabstand;
}

/// <summary>Calculation rules of the additional base reinforcement of a slab (circular beams).</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmGbAddBaseReinfCalcRules
{
    public NmBtAddress m_BSK_SteelprofileEndEdge_Diameter;
    public double m_BSK_SteelprofileEndEdge_MinLenght;
    public double m_BSK_SteelprofileEndEdge_Bendinglenght;
    public NmBtAddress m_BSK_SteelprofileEdge_Diameter;
    public double m_BSK_SteelprofileEdge_MinLenght;
    public double m_BSK_SteelprofileEdge_Bendinglenght;
    public NmBtAddress m_BSK_SteelprofileInside_Diameter;
    public double m_BSK_SteelprofileInside_minMinLength;
}

/// <summary>A bending shape of a bar.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmBwBiegeform
{
    public int Typ;
    public double Laenge_a, Laenge_b, Laenge_c, Laenge_d, Laenge_e, Laenge_f, Laenge_g, Laenge_h;
    public int Flag_Laenge_a_d, Flag_Laenge_b_e, Flag_Laenge_c_d, Flag_Laenge_d_e, Flag_Laenge_e_d, Flag_Laenge_f_e, Flag_Laenge_g_d, Flag_Laenge_h_e;
    public NmGeAngle Winkel_1, Winkel_2, Winkel_3;
    public int AnzahlHaken;
    public double Hakenlaenge;
    public NmGeAngle Hakenwinkel;
}

/// <summary>Fixed diameter and spacing of bars.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmGbFixEisPara
{
    public int D_Fix;
    public NmBtAddress D1_Fix;
    public int A_Fix;
    public double A1_Fix;
}

/// <summary>A steel profile placed by hand: profile, mirrored, doubled, tilted.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public struct NmFtSteelprofileManu
{
    public NmBtAddress m_Steelprofil;
    public int m_Spiegeln;
    public int m_Doppelt;
    public int m_Kippen;
}

/// <summary>Opening-edge reinforcement (Randeinfassung) of a precast component.</summary>
[StructLayout(LayoutKind.Sequential, Pack = 4)]
public unsafe struct NmFtFFBauteilParam
{
    public int m_Typ;
    public NmBtAddress m_Betonguete;
    public NmBtAddress m_Stahlguete;
    public double m_G_Durchmesser;
    public uint m_G_Anzahl;
    public double m_G_Betondeckung;
    public double m_B1_Durchmesser;
    public uint m_B1_Anzahl;
    public int m_B2_Typ;
    public double m_B2_Durchmesser;
    public double m_B2_Abstand;
    public double m_B3_Durchmesser;
    public uint m_B3_Anzahl;
    public fixed double m_Betondeckung_Buegel[3];
    public fixed double m_Betondeckung_Eisen[5];
}

/// <summary>
/// The attributes of one layer (Schale) of a precast wall, 760 bytes. WallLayerAttributes reads
/// the fields below; the catalogue entry of the element type sits at 84, as 022 reads it; the
/// rest (the layer's reinforcement) is not exchanged here.
/// </summary>
[StructLayout(LayoutKind.Explicit, Size = 760)]
public unsafe struct NmFtWallLayerAttributes
{
    [FieldOffset(0)] public int m_Fertigteiltyp;
    [FieldOffset(4)] public int m_FtElementTyp;
    [FieldOffset(8)] public int m_Layer;
    [FieldOffset(12)] public int m_Nummer;
    [FieldOffset(16)] public fixed sbyte m_Name[32];
    [FieldOffset(48)] public fixed sbyte m_Material[28];
    [FieldOffset(76)] public int m_Elementart;
    [FieldOffset(80)] public int m_BauseitsGestellt;
    [FieldOffset(84)] public NmBtAddress m_ElementTypKatalog;
    [FieldOffset(92)] public NmBtAddress m_Betonguete;
    [FieldOffset(100)] public fixed sbyte m_Expositionsklasse[20];
    [FieldOffset(120)] public double m_Dicke;
    [FieldOffset(128)] public NmBtAddress m_Oberflaeche;
    [FieldOffset(136)] public NmBtAddress m_OberflaecheUnsichtbar;
    [FieldOffset(144)] public double m_VerkuerzungUnten;
    [FieldOffset(152)] public double m_VerkuerzungOben;
    [FieldOffset(160)] public NmBtAddress m_Stahlguete;
    [FieldOffset(168)] public int m_Stahlprofil;
    [FieldOffset(172)] public int m_Gittertraeger;
    [FieldOffset(176)] public int m_AuswechslungErzeugen;
    [FieldOffset(184)] public double m_GrenzabstandOben;
    [FieldOffset(192)] public double m_GrenzabstandUnten;
    [FieldOffset(200)] public double m_GrenzabstandSeite;
}
