using System;
using System.Drawing.Design;
using System.Reflection;

using System.ComponentModel;

using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;

using Dormebex.Delegates;
using Dormebex.Interfaces;
using Dormebex.TypeConverters;
using Dormebex.SyvoLix.Editors;
using Dormebex.SyvoLix.Converters;
using Dormebex.DordaVik.PG_Data;
using Dormebex.UITypeEditors;

namespace  Dormebex.QualeTraDlg.RVerlegung_Modif
{
  /// <summary>
  /// Class for the rotation-placement.
  /// </summary>
  [GlobalizedType(BaseName = "NP_RVerlegung_StringTable")]
  public class RVerlModif_Rotation : PG_BaseClass
  {
   #region Event-Auswertung
    public event UpdateBarsLinearPlacement_DlgData_Delegate UpdateBarsLinearPlacement_DlgData;
    public event UpdateInputNextLinearPlacement_DlgData_Delegate UpdateInputNextLinearPlacement_DlgData;
    public event BuegelDurchmesserDelegate BuegelDurchm;
    public override event PG_BaseClass.OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;
    #endregion

    #region Fields for Property-Names
    
    // --------------------------------------------------------------------
    // Declarations for linear-placement by rotation
    // --------------------------------------------------------------------
    #region Definition of linear placement by rotation

    #region MembersVariablen

    private double m_dStabDurchm;
    private double m_dGesamtWinkel;
    private double m_dGesamtBewFlaeche;

    // Local membervariables for functionality

    private bool m_bIsInitialisiert;
    private bool m_bIsAktualisiert;
    private Int32 m_nVerlegungsNr;
    private uint m_nOld_StabAnz;
    private double m_dOld_DeltaWinkel;
    private double m_dOld_AsAmGrad;
    private double m_nOld_RandWinkelAnf;
    private double m_nOld_RandWinkelEnde;

    // Declaration for the  "Anzahl"

    private uint m_nStabAnz;

    // Declaration for the  "Winkel"

    private double m_dDeltaWinkel;

    // Declaration for the  "Flächige"

    private Int32 m_nSchnittig;
    private Int32 m_nLage;
    private double m_dAsAmGrad;

    // Declaration for the  "Lage"

    private string m_sRandWinkelTyp;
    private double m_nRandWinkelAnf;
    private double m_nRandWinkelEnde;
    private Int32 m_nVerlegeTyp;

    // Declaration for the  "Definition der Lage"

    private Int32 m_nPositionNr;
    private string m_sVerlegeLage;
    private double m_dBetDeckungAlle;
    private double m_dBetDeckungAnfang;
    private double m_dBetDeckungEnde;
    private double m_dBetDeckungVerlegung;
    private double m_dVerlegeWinkel;

    private bool m_bNextPlacementTyp;

    #endregion

    #region Properties

    /// <summary>
    /// Property used for the Property-Grid
    /// The number of bars will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_ANZ_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_ANZ_STUECK", DescriptionId = @"IDS_VERL_MODI_ANZ_STUECK_DESC", CategoryOrder = 1)]
    [PropertyOrder(0)]
    [PropertyDecPlaces(DecimalPlaces = 0)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyGrResourcesType(GrResourcesType.IDB_RVMODI_NUMBER_16x16)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1", SvgId = "VMG2", SvgEditable = true)]
    [TypeConverter(typeof(EisenanzahlConverter))]
    public uint StabAnzahl
    {
      get { return m_nStabAnz; }
      set
      {
        m_nStabAnz = value;
        // The recalculation runs before the drawing update. The update is suppressed while the
        // internal-update flag is set.
        VerlegungWerteAktualisieren(1);
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The angle of the bars will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_ANZ_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_ANZ_WINKEL", DescriptionId = @"IDS_VERL_MODI_ANZ_WINKEL_DESC", CategoryOrder = 1)]
    [PropertyOrder(1)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyGrResourcesType(GrResourcesType.IDB_RVMODI_WINKELABST_16x16)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1", SvgId = "VMG1", SvgEditable = true)]
    [PropertyTextActive(SvgFileID = "VERLEGUNG_MODI_ROTATION_1", ActiveTextID = "IDS_VERL_MODI_SVG_GEN1_1")]
    [TypeConverter(typeof(Converter_Angle))]
    public double DeltaWinkel
    {
      get { return m_dDeltaWinkel; }
      set
      {
        m_dDeltaWinkel = value;
        VerlegungWerteAktualisieren(2);
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The number of bars per surface will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_FL_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_FL_SCHNITT", DescriptionId = @"IDS_VERL_MODI_FL_SCHNITT_DESC", CategoryOrder = 2)]
    [PropertyOrder(2)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(Int32Converter))]
    public Int32 Schnittig
    {
      get { return m_nSchnittig; }
      set
      {
        m_nSchnittig = value;
        // Steel per degree is recomputed from the new section count and the bars stay unchanged.
        // This setter does not notify the drawing.
        InitBewehrungsGrad();  // AsAmGrad wird hier neu initialisiert
        VerlegungWerteAktualisieren(0);
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// Placement is spread one by one or several per group, will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_FL_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_FL_LAGE", DescriptionId = @"IDS_VERL_MODI_FL_LAGE_DESC", CategoryOrder = 2)]
    [PropertyOrder(3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyMinMaxInteger(MinIntValueAtt = 1, MaxIntValueAtt = 20, StepIntValueAtt = 1)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1", SvgId = "VMG3", SvgEditable = true)]
    [TypeConverter(typeof(Converter_MinMaxInteger))]
    public Int32 Lage
    {
      get { return m_nLage; }
      set
      {
        m_nLage = value;
        // Like Schnittig, this setter changes only steel per degree and does not notify the
        // drawing.
        InitBewehrungsGrad();
        VerlegungWerteAktualisieren(0);
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The placement angle on bars per surface will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_FL_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_WINKEL_BEWGRAD", DescriptionId = @"IDS_VERL_MODI_WINKEL_BEWGRAD_DESC", CategoryOrder = 2)]
    [PropertyOrder(4)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyGrResourcesType(GrResourcesType.IDB_RVMODI_GRAD_16x16)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(Converter_Angle))]
    public double AsAmGrad
    {
      get { return m_dAsAmGrad; }
      set
      {
        m_dAsAmGrad = value;
        VerlegungWerteAktualisieren(3);
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// </summary>
    /// <value>Type of Offset from start-/endedge the placement will be within Placement-Category (PG)</value>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_LAGE_WINKEL_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_LAGE_WINKEL", DescriptionId = @"IDS_VERL_MODI_LAGE_WINKEL_DESC", CategoryOrder = 3)]
    [PropertyOrder(5)]
    [PropertyGrResourcesType(GrResourcesType.IDB_RVMODI_RANDABST_2_16x16)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(ComboDynamicConverter))]
    [Editor(typeof(ComboDynamicEditor), typeof(UITypeEditor))]
    public string RandWinkelTyp
    {
      get { return m_sRandWinkelTyp; }
      set
      {
        m_sRandWinkelTyp = value;
        VerlegungWerteAktualisieren(4);
        AktualisierenObjekteInDormerio();
        // Visibility is updated after recalculation, because the edge-angle read-only state
        // depends on the new type.
        SetVisibility();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The start-angle of the placement between first rebar and origin will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_LAGE_WINKEL_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_LAGE_RANDWINKEL_ANF", DescriptionId = @"IDS_VERL_MODI_LAGE_RANDWINKEL_ANF_DESC", CategoryOrder = 3)]
    [PropertyOrder(6)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyGrResourcesType(GrResourcesType.IDB_NP_ANGINSTART_16x16)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(Converter_Angle))]
    public double RandWinkelAnfang
    {
      get { return m_nRandWinkelAnf; }
      set
      {
        m_nRandWinkelAnf = value;
        VerlegungWerteAktualisieren(5);
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The end-angle of the placement between last rebar and origin will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_LAGE_WINKEL_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_LAGE_RANDWINKEL_END", DescriptionId = @"IDS_VERL_MODI_LAGE_RANDWINKEL_END_DESC", CategoryOrder = 3)]
    [PropertyOrder(7)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyGrResourcesType(GrResourcesType.IDB_NP_ANGINSTART_16x16)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(Converter_Angle))]
    public double RandWinkelEnde
    {
      get { return m_nRandWinkelEnde; }
      set
      {
        m_nRandWinkelEnde = value;
        VerlegungWerteAktualisieren(6);
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// </summary>
    /// <value>Placement type of bars of linear-Placement:
    /// 0 > cutted
    /// 1 > dispense
    /// 2 > offset</value>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_MODI_LAGE_WINKEL_ATTRIBUTE", DisplayNameId = @"IDS_VERL_MODI_LAGE_VERLTYP", DescriptionId = @"IDS_VERL_MODI_LAGE_VERLTYP_DESC", CategoryOrder = 3)]
    [PropertyOrder(8)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(ComboDynamicConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    public Int32 VerlegeTyp
    {
      get { return m_nVerlegeTyp; }
      set
      {
        m_nVerlegeTyp = value;
        AktualisierenObjekteInDormerio();
      }
    }

    /// <summary>
    /// Property used for the Property-Grid
    /// Position number of the placement, will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_POSITION", DescriptionId = @"IDS_VERL_DEFIN_LAGE_POSITION_DESC",  CategoryOrder = 4)]
    [PropertyOrder(9)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(Int32Converter))]
    public Int32 PositionNr
    {
      get { return m_nPositionNr; }
      set
      {
        m_nPositionNr = value;
        // The position number is read-only in the grid and only refreshes the view when set.
        PGViewRefresh();
      }
    }

    /// <summary>
    /// Property used for the Property-Grid
    /// Placement of the placement - aligned, shifted or skewed,  will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_LAGE", DescriptionId = @"IDS_VERL_DEFIN_LAGE_LAGE_DESC", CategoryOrder = 4)]
    [PropertyOrder(10)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(ComboDynamicConverter))]
    public string VerlegeLage
    {
      get { return m_sVerlegeLage; }
      set
      {
        m_sVerlegeLage = value;
        AktualisierenObjekteInDormerio();
        // The cover and angle fields depend on the placement position, so their visibility is
        // recomputed.
        SetVisibility();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// </summary>
    /// <value>concrete-cover will be within Placement-Category (PG)</value>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_ALLE", DescriptionId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_ALLE_DESC", CategoryOrder = 4)]
    [PropertyOrder(11)]
    [PropertyDecPlaces(DecimalPlaces = 4)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(BetondeckungConverterPlusMinus))]
    public double BetonDeckungAlle
    {
      get { return m_dBetDeckungAlle; }
      set
      {
        m_dBetDeckungAlle = value;
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The concrete-cover at start-side will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_ANFANG", DescriptionId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_ANFANG_DESC", CategoryOrder = 4)]
    [PropertyOrder(12)]
    [PropertyDecPlaces(DecimalPlaces = 4)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(BetondeckungConverterPlusMinus))]
    public double BetonDeckungAnfang
    {
      get { return m_dBetDeckungAnfang; }
      set
      {
        m_dBetDeckungAnfang =value;
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The concrete-cover at end-side will be within Placement-Category (PG).</summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_ENDE", DescriptionId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_ENDE_DESC", CategoryOrder = 4)]
    [PropertyOrder(13)]
    [PropertyDecPlaces(DecimalPlaces = 4)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(BetondeckungConverterPlusMinus))]
    public double BetonDeckungEnde
    {
      get { return m_dBetDeckungEnde; }
      set
      {
        m_dBetDeckungEnde = value;
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// </summary>
    /// <value>concrete-cover for the offset of bars will be within Placement-Category (PG)</value>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_VERL", DescriptionId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_VERL_DESC", CategoryOrder = 4)]
    [PropertyOrder(14)]
    [PropertyDecPlaces(DecimalPlaces = 4)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(BetondeckungConverterPlusMinus))]
    public double BetonDeckungVerlegung
    {
      get { return m_dBetDeckungVerlegung; }
      set
      {
        m_dBetDeckungVerlegung = value;
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// The rotation-angle will be within Placement-Category (PG).</summary>
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_WINKEL", DescriptionId = @"IDS_VERL_DEFIN_LAGE_BDECKUNG_WINKEL_DESC", CategoryOrder = 4)]
    [PropertyOrder(15)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(Converter_Angle))]
    public double VerlegeWinkel
    {
      get { return m_dVerlegeWinkel; }
      set
      {
        m_dVerlegeWinkel = value;
        AktualisierenObjekteInDormerio();
      }
    }


    /// <summary>
    /// Property used for the Property-Grid
    /// true = use data for new placement
    /// false = edit current edited placement </summary>
    [Browsable(true)]
    [GlobalizedProperty(CategoryId = @"IDS_VERL_DEFIN_LAGE_ATTRIBUTE", DisplayNameId = @"IDS_VERL_DEFIN_LAGE_PLACEMENTTYP", DescriptionId = @"IDS_VERL_DEFIN_LAGE_PLACEMENTTYP_DESC", CategoryOrder = 4)]
    [PropertyOrder(16)]
    [PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_ROTATION_1")]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    public bool NextPlacementTyp
    {
      get { return m_bNextPlacementTyp; }
      set
      {
        m_bNextPlacementTyp = value;
        // This uses the separate next-placement event rather than the bar update.
        AktualisierenInputNextPlacementInDormerio();
      }
    }

    #endregion
    #endregion
    
    #endregion

    #region internal Functions
    /// <summary>
    /// While this is false, setters only store values, and neither recalculation nor notification
    /// happens. Enabling it saves the current values as the fallback for rejected input.
    /// </summary>
    public void SetIsInitialisiert(bool bw)
    {
      m_bIsInitialisiert = bw;
      // The bar count is raised to at least 2 here even when initialisation is turned off.
      m_nStabAnz=Math.Max(2u,m_nStabAnz);

      if (bw)
        UpdateOldDataValue();
    }


    /// <summary>
    /// Sets neutral defaults. The bar count starts at 0, and SetIsInitialisiert(true) later raises
    /// it to at least 2.
    /// </summary>
    public RVerlModif_Rotation()
    {
      m_dGesamtWinkel = 0.0;
      m_dStabDurchm = 12;
      m_dGesamtBewFlaeche = 0.0;

      m_bIsInitialisiert = false;
      m_bIsAktualisiert = false;
      m_nVerlegungsNr = 0;
      m_nStabAnz = 0;
      m_dDeltaWinkel = 0.0;
      m_nSchnittig = 1;
      m_nLage = 1;
      m_dAsAmGrad = 0.0;
      m_sRandWinkelTyp = string.Empty;
      m_nRandWinkelAnf = 0.0;
      m_nRandWinkelEnde = 0.0;
      m_nVerlegeTyp = 0;
      m_nPositionNr = 1;
      m_sVerlegeLage = string.Empty;
      m_dBetDeckungAlle = 0.0;
      m_dBetDeckungAnfang = 0.0;
      m_dBetDeckungEnde = 0.0;
      m_dBetDeckungVerlegung = 0.0;
      m_dVerlegeWinkel = 0.0;
      m_bNextPlacementTyp = false;

      // The string table must be set before the combo lists, tooltips and visibility checks,
      // because they all read localized strings from it.
      SetDataStringTable(this, Assembly.GetExecutingAssembly());
      // Add properties commands to the DescriptionProvider
      AddPropertyCommands();
      // Initialise the drop-down list-values for properties with a dynamic combo box
      InitialiseValueForDynamicComboBox();
      // Set the visibility of properties for the current Property-Pager-Object
      SetVisibility();
    }

    #region Functions mainly called from the device-part (SVG or Dormerio-drawing)
    /// <summary>
    /// Set the number of placement - should be done during SetInputData() or correspondend functions
    /// </summary>
    /// <param name="plcmlnr"></param>

    public void SetPlacementNumber(Int32 plcmlnr)
    {
      m_nVerlegungsNr = plcmlnr;
      SetVisibility();
    }

    /// <summary>
    /// Get the number of placement
    /// </summary>
    public Int32 GetPlacementNumber()
    {
      return m_nVerlegungsNr;
    }
    #endregion // Functions mainly called from the device-part (SVG or Dormerio-drawing)

    #region private Functions

    /// <summary>
    /// add properties command to the DescricptionProvider
    /// </summary>
    private void AddPropertyCommands()
    {
      PropertyCommands.Add(new PropertyCommand("StabAnzahl", true, false));
      PropertyCommands.Add(new PropertyCommand("DeltaWinkel", true, false));
      PropertyCommands.Add(new PropertyCommand("Schnittig", true, false));
      PropertyCommands.Add(new PropertyCommand("Lage", true, false));
      PropertyCommands.Add(new PropertyCommand("AsAmGrad", true, false));
      PropertyCommands.Add(new PropertyCommand("RandWinkelTyp", true, false));
      PropertyCommands.Add(new PropertyCommand("RandWinkelAnfang", true, false));
      PropertyCommands.Add(new PropertyCommand("RandWinkelEnde", true, false));
      PropertyCommands.Add(new PropertyCommand("VerlegeTyp", true, false));
      // PositionNr is registered with a different third flag from the other properties.
      PropertyCommands.Add(new PropertyCommand("PositionNr", true, true));
      PropertyCommands.Add(new PropertyCommand("VerlegeLage", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckungAlle", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckungAnfang", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckungEnde", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckungVerlegung", true, false));
      PropertyCommands.Add(new PropertyCommand("VerlegeWinkel", true, false));
      PropertyCommands.Add(new PropertyCommand("NextPlacementTyp", true, false));

      // add buttons to the property editors
      UITypeEditorExCommand _Btn_StabAnzahl = new UITypeEditorExCommand("StabAnzahl");
      string _MyToolTipp = DataStringTable.GetString("IDS_VERL_MODI_TOOLT_001");
      _Btn_StabAnzahl.AddButton(1, new Property_Edit(this.EventsButton_StabAnzahlPlus), _MyToolTipp);
      _MyToolTipp = DataStringTable.GetString("IDS_VERL_MODI_TOOLT_002");
      _Btn_StabAnzahl.AddButton(2, new Property_Edit(this.EventsButton_StabAnzahlMinus), _MyToolTipp);
      UITypeEditorExCommands.Add(_Btn_StabAnzahl);

      UITypeEditorExCommand _Btn_Schnittig = new UITypeEditorExCommand("Schnittig");
      _MyToolTipp = DataStringTable.GetString("IDS_VERL_MODI_TOOLT_003");
      _Btn_Schnittig.AddButton(1, new Property_Edit(this.EventsButton_SchnittigPlus), _MyToolTipp);
      _MyToolTipp = DataStringTable.GetString("IDS_VERL_MODI_TOOLT_004");
      _Btn_Schnittig.AddButton(2, new Property_Edit(this.EventsButton_SchnittigMinus), _MyToolTipp);
      UITypeEditorExCommands.Add(_Btn_Schnittig);

      UITypeEditorExCommand _Btn_Lage = new UITypeEditorExCommand("Lage");
      _MyToolTipp = DataStringTable.GetString("IDS_VERL_MODI_TOOLT_005");
      _Btn_Lage.AddButton(1, new Property_Edit(this.EventsButton_LagePlus), _MyToolTipp);
      _MyToolTipp = DataStringTable.GetString("IDS_VERL_MODI_TOOLT_006");
      _Btn_Lage.AddButton(2, new Property_Edit(this.EventsButton_LageMinus), _MyToolTipp);
      UITypeEditorExCommands.Add(_Btn_Lage);

      UITypeEditorExCommand _Btn_VerlTyp = new UITypeEditorExCommand("VerlegeTyp");
      _MyToolTipp = DataStringTable.GetString("IDS_VERL_MODI_TOOLT_007");
      // This button is bound to a handler with an empty body.
      _Btn_VerlTyp.AddButton(7, new Property_Edit(this.EventsButton_AktualisierungVerlegung), _MyToolTipp);
      UITypeEditorExCommands.Add(_Btn_VerlTyp);
    }

    /// <summary>
    /// Set visibility for possible property - the PropertyPageObject specify major or minor display
    /// </summary>
    private void SetVisibility()
    {
      PropertyCommands["StabAnzahl"].ReadOnly = false;

      PropertyCommands["DeltaWinkel"].Visible = true;
      PropertyCommands["AsAmGrad"].Visible = true;
      PropertyCommands["RandWinkelTyp"].Visible = false;
      PropertyCommands["RandWinkelAnfang"].Visible = false;
      PropertyCommands["RandWinkelEnde"].Visible = false;
      
      PropertyCommands["VerlegeTyp"].Visible = true;
      
      PropertyCommands["RandWinkelEnde"].ReadOnly = false;
      // The ReadOnly flag set here is reset to false on the next line, so the start edge always
      // ends up editable. The same pattern applies to the end edge below.
      if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"))
      {
        PropertyCommands["RandWinkelAnfang"].ReadOnly = true;
      }
      PropertyCommands["RandWinkelAnfang"].ReadOnly = false;
      if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"))
      {
        PropertyCommands["RandWinkelEnde"].ReadOnly = true;
      }

      PropertyCommands["VerlegeLage"].Visible = true;
      PropertyCommands["BetonDeckungAlle"].Visible = true;
      PropertyCommands["BetonDeckungAnfang"].Visible = true;
      PropertyCommands["BetonDeckungEnde"].Visible = true;

      PropertyCommands["PositionNr"].ReadOnly = true;
      PropertyCommands["BetonDeckungVerlegung"].Visible = false;
      PropertyCommands["VerlegeWinkel"].Visible = false;

      PropertyCommands["NextPlacementTyp"].Visible = false;
      // The choice between a new placement and editing the current one is shown only once a
      // placement number has been set.
      if (m_nVerlegungsNr > 0)
        PropertyCommands["NextPlacementTyp"].Visible = true;

      // Offset cover is shown for "verschieben", and for "gedreht" the rotation angle is shown as
      // well. These match the placement types 1 and 2 from GetPlacementtyp.
      if (m_sVerlegeLage == DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_2"))
      {
        PropertyCommands["BetonDeckungVerlegung"].Visible = true;
      }
      else if (m_sVerlegeLage == DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_3"))
      {
        PropertyCommands["BetonDeckungVerlegung"].Visible = true;
        PropertyCommands["VerlegeWinkel"].Visible = true;
      }
     
    }

    /// <summary>
    /// Initialising drop-down list-data for Properties with the specific Editor-Attribute
    /// </summary>
    private void InitialiseValueForDynamicComboBox()
    {
      // Putting in the stringTable
      DataForComboDynamic _RotRandAbst = new DataForComboDynamic();
      // The first argument is an internal key. The displayed and stored value is the localized
      // text, and the other methods compare against that text.
      _RotRandAbst.AddItemToStringList("anf0",   DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"));
      _RotRandAbst.AddItemToStringList("anf",    DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2"));
      _RotRandAbst.AddItemToStringList("mitte",  DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"));
      _RotRandAbst.AddItemToStringList("end",    DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_4"));
      _RotRandAbst.AddItemToStringList("end0",   DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"));
      // Putting in the imageArray
      _RotRandAbst.AddItemToImageList(DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"), GrResourcesType.IDB_RVMODI_RANDABST_1_16x16);
      _RotRandAbst.AddItemToImageList(DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2"), GrResourcesType.IDB_RVMODI_RANDABST_2_16x16);
      _RotRandAbst.AddItemToImageList(DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"), GrResourcesType.IDB_RVMODI_RANDABST_3_16x16);
      _RotRandAbst.AddItemToImageList(DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_4"), GrResourcesType.IDB_RVMODI_RANDABST_4_16x16);
      _RotRandAbst.AddItemToImageList(DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"), GrResourcesType.IDB_RVMODI_RANDABST_5_16x16);
      AddItemToComboDynamicHT("RandWinkelTyp", _RotRandAbst);

      DataForComboDynamic _RotBezugsLage = new DataForComboDynamic(); 
      _RotBezugsLage.AddItemToStringList("fluchten",    DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_1"));
      _RotBezugsLage.AddItemToStringList("verschieben", DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_2"));
      _RotBezugsLage.AddItemToStringList("gedreht", DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_3"));
      AddItemToComboDynamicHT("VerlegeLage", _RotBezugsLage);
    }

    /// <summary>
    /// read the combo string and convert it to the number, the dll-part is expecting
    /// </summary>
    public Int32 GetPlacementtyp()
    {
      // "fluchten", or any text that matches no entry, gives 0.
      Int32 _nPlacementtyp = 0;
      if (m_sVerlegeLage == DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_2"))
      {
        _nPlacementtyp = 1;
      }
      else if (m_sVerlegeLage == DataStringTable.GetString("IDS_VERL_MODI_COMBO_LAGE_3"))
      {
        _nPlacementtyp = 2;
      }
      return _nPlacementtyp;
    }

    /// <summary>
    /// Anfangs- bzw. Endwinkel neu definieren
    /// </summary>
    public void InitRandWinkelTyp()
    {

      string _RotRandAbst =DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2");

      // Edges that are equal within 0.01 are classed as "mitte". After that, a zero start edge
      // counts as RANDAB_1 and a zero end edge as RANDAB_5. Otherwise the default is RANDAB_2.
      if (Math.Abs(RandWinkelAnfang - RandWinkelEnde) < 0.01)
      {
        _RotRandAbst = DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3");
      }
      else if (Math.Abs(RandWinkelAnfang) < 0.01)
      {
        _RotRandAbst = DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1");
      }
      else if (Math.Abs(RandWinkelEnde) < 0.01)
      {
        _RotRandAbst = DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5");
      }
      // Assigning through the property also runs the edge-type recalculation, the drawing
      // notification and the visibility update.
      RandWinkelTyp = _RotRandAbst;
    }

    /// <summary>
    /// Initialise BewehrungsGrad
    /// </summary>
    public void InitBewehrungsGrad()
    {
      // The total angle is the gaps between bars plus both edge angles. Example: spacing 30, 4
      // bars and edges 0 give 90.
      m_dGesamtWinkel = DeltaWinkel * (StabAnzahl - 1) + RandWinkelAnfang + RandWinkelEnde;

      // A subscriber may overwrite the bar diameter by reference. Without one, the constructor
      // default of 12 stays.
      if (BuegelDurchm != null)
        BuegelDurchm(ref m_dStabDurchm);

      // Steel area is the bar count times layers times sections times the area of one circle, pi *
      // d² / 4. Example: 4 * 1 * 1 * pi * 144 / 4 ≈ 452.4.
      m_dGesamtBewFlaeche = StabAnzahl * Lage * Schnittig * Math.PI * m_dStabDurchm * m_dStabDurchm / 4.0;
      // A total angle at or near zero would divide by zero, so steel per degree is then set to 0.
      if (m_dGesamtWinkel > 0.00001)
      {
        m_dAsAmGrad = m_dGesamtBewFlaeche / m_dGesamtWinkel;
      }
      else
      {
        m_dAsAmGrad = 0.0;
      }
    }

    /// <summary>
    /// Initialize placementangle and bewehrungsgrad
    /// </summary>
    /// <param name="plcmangle"></param>
    public void InitPlacementAngle(double plcmangle)
    {
      m_dGesamtWinkel = plcmangle;
      // At least two bars are needed for the division by (count - 1) below.
      if (m_nStabAnz < 2)
      {
        m_nStabAnz = 2u;
      }

      // The spacing spreads the angle left after both edges over count - 1 gaps.
      m_dDeltaWinkel = (m_dGesamtWinkel - RandWinkelAnfang - RandWinkelEnde) / (m_nStabAnz - 1);
      InitBewehrungsGrad();  // Bewehrungsgrad
      if (OnPropertyGridViewRefresh != null)
        OnPropertyGridViewRefresh();
    }
    #endregion

    #region private external endusers Function
    /// <summary>
    /// Notifies the drawing of changed placement data. This is suppressed until initialisation and
    /// during internal recalculation, so a recalculation cascade raises no intermediate updates.
    /// </summary>
    public void AktualisierenObjekteInDormerio()
    {
      // Functions retract if SetIsInitialisiert(false)
      if (m_bIsInitialisiert == false)
      {
        return;
      }
      // Functions retract with conditions:
      // "Aktuell durchgeführte Aktualisierungen in Dormerio von intern "
      if (m_bIsAktualisiert == true)
      {
        return;
      }
      if (UpdateBarsLinearPlacement_DlgData != null)
        UpdateBarsLinearPlacement_DlgData(this, new EventArgs());
    }

    /// <summary>
    /// Unlike AktualisierenObjekteInDormerio, this does not check the internal-update flag.
    /// </summary>
    public void AktualisierenInputNextPlacementInDormerio()
    {
      // Functions retract if SetIsInitialisiert(false)
      if (m_bIsInitialisiert == false)
      {
        return;
      }
 
      if (UpdateInputNextLinearPlacement_DlgData != null)
        UpdateInputNextLinearPlacement_DlgData(this, new EventArgs());
    }
   #endregion

    /// <summary>
    /// Aktualisierung - Berechnen der neuen Verlegung in Abhängigkeit der verschiedenen Eigenschaften
    /// </summary>
    private void VerlegungWerteAktualisieren(Int32 valuetyp)
    {
      if (m_bIsInitialisiert == false)
      {
        return;
      }
      // indicate that this is an internal used 
      m_bIsAktualisiert = true;

      double _myDif;

      switch (valuetyp)
      {
        case 1: // StabAnz

          // Fewer than two bars would make the divisor (count - 1) zero. The old count is restored,
          // m_bIsAktualisiert is cleared, the view is refreshed and the method returns early.
          if (m_nStabAnz < 2)
          {
            m_nStabAnz = m_nOld_StabAnz;
            m_bIsAktualisiert = false;
            PGViewRefresh();
            return;
          }

          // Recomputes spacing from the total angle and drops both edge angles to zero, so the
          // bars span the whole angle. Example: total 90 and 4 bars give 90 / 3 = 30 per gap.
          m_dDeltaWinkel = m_dGesamtWinkel / (m_nStabAnz - 1);
          m_nRandWinkelAnf = 0.0;
          m_nRandWinkelEnde = 0.0;
          InitBewehrungsGrad();  // Bewehrungsgrad
          break;

        case 2:  // dDeltaWinkel
          // Spacings below 0.01 are rejected, and the previous value is restored. As with the
          // other early returns, the internal-update flag is cleared.
          if (m_dDeltaWinkel < 0.01)
          {
            m_dDeltaWinkel = m_dOld_DeltaWinkel;
            m_bIsAktualisiert = false;
            PGViewRefresh();
            return;
          }

          // Neue Anzahl bestimmen
          m_nStabAnz = (uint) (m_dGesamtWinkel / m_dDeltaWinkel) + 1;
          // Offset zu den Rändern bestimmen
          _myDif = m_dGesamtWinkel - (m_nStabAnz - 1) * m_dDeltaWinkel;
          UpdateActualOffsetToEdge(_myDif);
          // Bewehrungsgrad
          InitBewehrungsGrad();
          break;

        case 3:  // dAsAmGrad
          // Testen ob genug Stäbe vorhanden sind
          if ((m_dAsAmGrad < 0.000001) || (m_nStabAnz < 2))
          {
            m_dAsAmGrad = m_dOld_AsAmGrad;
            m_bIsAktualisiert = false;
            PGViewRefresh();
            return;
          }

          // Ziel aktuelle Eingabeparameter verwenden
          m_dGesamtBewFlaeche = m_dAsAmGrad * m_dGesamtWinkel;
          // The total steel area is divided by the area of one bar across all layers and sections,
          // then rounded to the nearest whole count by adding 0.5 before truncating.
          m_nStabAnz = (uint)(0.5 + m_dGesamtBewFlaeche / (Lage * Schnittig * Math.PI * m_dStabDurchm * m_dStabDurchm / 4.0));
          // A rounded count of 0 or 1 is rejected, and the previous count and steel per degree
          // are restored.
          if (m_nStabAnz < 2)
          {
            m_nStabAnz = m_nOld_StabAnz;
            m_dAsAmGrad = m_dOld_AsAmGrad;
            m_bIsAktualisiert = false;
            PGViewRefresh();
            return;
          }
          m_dDeltaWinkel = (m_dGesamtWinkel - m_nRandWinkelAnf - m_nRandWinkelEnde)  /  (m_nStabAnz - 1);
          break;

        case 4:  // RandWinkelTyp
          // The current sum of both edge angles is handed to UpdateActualOffsetToEdge, which
          // redistributes it to match the newly chosen edge type.
          _myDif = m_nRandWinkelAnf + m_nRandWinkelEnde;
          UpdateActualOffsetToEdge(_myDif);
          InitBewehrungsGrad();
          break;

        case 5:  // dRandWinkelAnfang
          if (m_nStabAnz < 2)
          {
            m_nRandWinkelAnf = m_nOld_RandWinkelAnf;
            m_bIsAktualisiert = false;
            PGViewRefresh();
            return;
          }

          else if (m_nRandWinkelAnf + m_nRandWinkelEnde > m_dGesamtWinkel)
          {
          }

          else if ((m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3")) &&  // mitte
             (2.0 * m_nRandWinkelAnf > m_dGesamtWinkel))
          {
          }

          else
          {
            // In "mitte" mode the two edges are kept equal, so the end edge follows the start
            // edge.
            if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"))  // mitte
            {
              m_nRandWinkelEnde = m_nRandWinkelAnf;
            }
            // The spacing is recomputed so that the bars fill the angle left between the edges.
            // Example: total 90, edges 10 and 5, 4 bars give (90 - 15) / 3 = 25.
            m_dDeltaWinkel = (m_dGesamtWinkel - m_nRandWinkelAnf - m_nRandWinkelEnde) / (m_nStabAnz - 1);
            InitBewehrungsGrad();
          }
          break;

        case 6: // dRandWinkelEnde
          if (m_nStabAnz < 2)
          {
            m_nRandWinkelEnde = m_nOld_RandWinkelEnde;
            m_bIsAktualisiert = false;
            PGViewRefresh();
            return;
          }

          else if (m_nRandWinkelAnf + m_nRandWinkelEnde > m_dGesamtWinkel)
          {
          }

          else if ((m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3")) &&  // mitte
            (2.0 * m_nRandWinkelEnde > m_dGesamtWinkel))
          {
          }

          else
          {
            // In "mitte" mode the start edge follows the end edge, so both edges stay equal.
            if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"))  // mitte
            {
              m_nRandWinkelAnf = m_nRandWinkelEnde;
            }

            m_dDeltaWinkel = (m_dGesamtWinkel - m_nRandWinkelAnf - m_nRandWinkelEnde)  /  (m_nStabAnz - 1);
            InitBewehrungsGrad();
          }
          break;


        default:
          break;
      }
      // The accepted values become the fallback that the next rejected input restores.
      UpdateOldDataValue();

      // indicate that this operation is finished
      m_bIsAktualisiert = false;

      if (OnPropertyGridViewRefresh != null)
        OnPropertyGridViewRefresh();

    }

    /// <summary>
    /// Refreshing the PG, needed where the prop-value is set directly --> without passing over the set-function
    /// </summary>
    private void PGViewRefresh()
    {
      if (OnPropertyGridViewRefresh != null)
        OnPropertyGridViewRefresh();
    }

    /// <summary>
    /// Distributes a leftover angle onto the start and end edges according to the selected edge
    /// type.
    /// </summary>
    private void UpdateActualOffsetToEdge(double dif)
    {
      // Both RANDAB_1 and RANDAB_4 put the leftover angle only at the end. Both RANDAB_2 and
      // RANDAB_5 put it only at the start. An edge type matching no entry leaves both edge angles
      // unchanged.
      if (m_sRandWinkelTyp ==   DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_1"))  // anf0)
      { // Setze Dif nur ans Ende
        m_nRandWinkelAnf = 0.0;
        m_nRandWinkelEnde = dif;
      }
      else if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_2"))  // anf)
      { // Setze Dif nur an Anfang
        m_nRandWinkelAnf = dif;
        m_nRandWinkelEnde = 0.0;
      }
      else if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_3"))  // mitte)
      { // Setze Dif ueber beide Raender
        // The leftover is split evenly. Example: 15 gives 7.5 on each side.
        m_nRandWinkelAnf = dif / 2.0;
        m_nRandWinkelEnde = dif / 2.0;
      }
      else if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_4"))  // end)
      { // Setze Dif nur an Ende
        m_nRandWinkelAnf = 0.0;
        m_nRandWinkelEnde = dif;
      }
      else if (m_sRandWinkelTyp == DataStringTable.GetString("IDS_VERL_MODI_COMBO_RANDAB_5"))  // end0)
      { // Setze Dif nur an Anfang
        m_nRandWinkelAnf = dif;
        m_nRandWinkelEnde = 0.0;
      }
    }

    /// <summary>
    /// old Data-Values for Phase I, for the recognition change-content
    /// </summary>
    private void UpdateOldDataValue()
    {
      m_nOld_StabAnz = m_nStabAnz;
      m_dOld_DeltaWinkel = m_dDeltaWinkel;
      m_dOld_AsAmGrad = m_dAsAmGrad;
      m_nOld_RandWinkelAnf = m_nRandWinkelAnf;
      m_nOld_RandWinkelEnde = m_nRandWinkelEnde;

    }

    private void EventsButton_AktualisierungVerlegung(object sender, Property_Edit_EventArgs e)
    {

    }

    private void EventsButton_StabAnzahlPlus(object sender, Property_Edit_EventArgs e)
    {
      // The value goes through the property descriptor, so the StabAnzahl setter runs its
      // recalculation and the drawing update.
      e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, m_nStabAnz + 1u);
    }

    private void EventsButton_StabAnzahlMinus(object sender, Property_Edit_EventArgs e)
    {
      // The lower limit of 1 is still rejected by the setter, which needs at least two bars and
      // restores the previous count.
      e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, Math.Max(1u, m_nStabAnz - 1u));
    }

    private void EventsButton_SchnittigPlus(object sender, Property_Edit_EventArgs e)
    {
      e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, m_nSchnittig + 1);
      // The setter has already recalculated, so this runs the recalculation a second time.
      InitBewehrungsGrad();  // AsAmGrad wird hier neu initialisiert
      VerlegungWerteAktualisieren(0);
    }

    private void EventsButton_SchnittigMinus(object sender, Property_Edit_EventArgs e)
    {
      e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, Math.Max(1, m_nSchnittig - 1));
      InitBewehrungsGrad();  // AsAmGrad wird hier neu initialisiert
      VerlegungWerteAktualisieren(0);
    }

    private void EventsButton_LagePlus(object sender, Property_Edit_EventArgs e)
    {

      // Setting through the descriptor runs the Lage setter, which already recalculates. The calls
      // below repeat that.
      e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, m_nLage + 1);
      InitBewehrungsGrad();  // AsAmGrad wird hier neu initialisiert
      VerlegungWerteAktualisieren(0);
    }

    private void EventsButton_LageMinus(object sender, Property_Edit_EventArgs e)
    {
      // Layers never go below 1 from this button.
      e.m_GridItem.PropertyDescriptor.SetValue(e.m_SelectedObject, Math.Max(1, m_nLage - 1));
      InitBewehrungsGrad();  // AsAmGrad wird hier neu initialisiert
      VerlegungWerteAktualisieren(0);
    }

    public override void InitPictureInActiveGraphic(){ }
    #endregion

  }

}
