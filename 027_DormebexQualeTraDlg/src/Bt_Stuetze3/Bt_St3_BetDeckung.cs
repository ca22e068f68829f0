/*
 * Holds the concrete-cover dialog data for a column as properties for a property grid, whose
 * attributes give each one its category, order, converter, editor and SVG drawing. Setting the
 * concrete or steel grade pushes the value into NemAll_DataResource and then raises
 * AnchoringLengthAktualizeEvent with both grades. Setting any side cover raises
 * BetonCoverCalculateEvent with a single cover value. The BetonDeckungGleich flag decides both
 * which cover properties SetVisibility shows and which drawing the nested SvgCheck reports. The
 * three longitudinal covers forward their new value to AktualiseBewKorbInPreview_d unless
 * SetInfo_InitializeByModify(true) was called first.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.UITypeEditors;
using System.Windows.Forms;
using Dormebex.TypeConverters;
using Dormebex.Delegates;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Descriptor;

namespace Dormebex.QualeTraDlg.Bt_Stuetze3
{
  /// <summary>
  /// Bt_St3_BetDeckung
  /// <para>Betondeckungsdialog</para>
  /// </summary>
  [GlobalizedType(BaseName = "NP_FFBauteile_StringTable")]
  public class Bt_St3_BetDeckung : BewBauteilDynamicTypeDescriptor
  {
    /// <summary>
    /// Raised by GetActualBetonCover with one cover value; with no subscriber no value is computed.
    /// </summary>
    public event BetonCoverCalculateEventDelegate BetonCoverCalculateEvent;
    /// <summary>
    /// Raised with the current concrete and steel grade whenever either grade is set.
    /// </summary>
    public event AnchoringLengthAktualizeEventDelegate AnchoringLengthAktualizeEvent;

    //Sonstige
    private bool m_bInitializeByModify;

    #region #TAB 0 Beton
    /// <summary>
    /// Concrete grade as an integer code. The setter keeps its steps in order: store it, write it
    /// to data-resource slot 12 (the slot the constructor reads back), look up the strength and
    /// pass it on via setBetonguete, then raise the anchoring event and refresh visibility.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_MATERIAL_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_MATERIAL_BETON", DescriptionId = "IDS_ST3_BD_MATERIAL_BETON_DESC", CategoryOrder = 1)]
    [PropertyOrder(0)]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [TypeConverter(typeof(Converter_IngBauBetonGuete))]
    [Browsable(true)]
    public int BetonGuete
    {
      get { return m_BetonGuete; }
      set
      {
        m_BetonGuete = value;
        NemAll_DataResource.rrstwp_C_(12, Convert.ToDouble(m_BetonGuete));
        double betgue = NemAll_ReinfNorm.ReinfNorm_GetConcreteStrength(m_BetonGuete, -1);
        NemAll_DataResource.setBetonguete(betgue);
        // Runs after the data resource has been updated, so anything a subscriber reads from it
        // already matches the new grade.
        AnchoringLengthAktualize();
        SetVisibility();
      }
    }
    private int m_BetonGuete;

    /// <summary>
    /// Steel grade. A value is accepted only when it is positive and set_akt_qsreihen returns 0.
    /// For example, setting 0 or -3 leaves errCod at 1, so the setter returns with the old grade
    /// kept and no event raised.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_MATERIAL_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_MATERIAL_STAHLGUETE", DescriptionId = "IDS_ST3_BD_MATERIAL_STAHLGUETE_DESC", CategoryOrder = 1)]
    [PropertyOrder(1)]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [TypeConverter(typeof(Converter_IngBauStahlGuete))]
    [Browsable(true)]
    [PropertyGrResourcesType((GrResourcesType)11599)]
    public int StahlGuete
    {
      get { return m_StahlGuete; }
      set
      {
        int errCod = 1;
        if (value > 0)
          errCod = NemAll_DataResource.set_akt_qsreihen(ref value);

        if (errCod != 0)
          return;

        m_StahlGuete = value;
        // This is read while the field already holds the new grade, but before
        // setaktuelleStahlguete hands that grade to the data resource.
        double streck = NemAll_DataResource.rrstwg_C_(40);
        NemAll_DataResource.setaktuelleStahlguete(Convert.ToDouble(m_StahlGuete));
        double akstg = streck;
        // krstwb works on the copy akstg, so streck itself is not changed by the ref call.
        NemAll_Ingbau.krstwb(ref akstg, ref errCod);

        AnchoringLengthAktualize(); //Errechnen der neuen Verankerungslänge
      }
    }
    private int m_StahlGuete;
    #endregion

    #region #TAB 1 Allgemein
    /// <summary>
    /// When true, one value covers all four sides. Toggling it re-raises the cover event because
    /// GetActualBetonCover switches the source of the value it reports.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_ALLG_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_ALLG_BD_GLEICH", DescriptionId = "IDS_ST3_BD_ALLG_BD_GLEICH_DESC", CategoryOrder = 2)]
    [PropertyOrder(2)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Browsable(true)]
    [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
    public Boolean BetonDeckungGleich
    {
      get { return m_bBDGleich; }
      set
      {
        m_bBDGleich = value;
        SetVisibility();
        GetActualBetonCover();
      }
    }
    private Boolean m_bBDGleich;

    /// <summary>
    /// This shared cover counts only while BetonDeckungGleich is true. Its ActiveSvgFile is the
    /// drawing SvgCheck reports for that case.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_ALLG_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_ALLG_BD_SEITE_ALLE", DescriptionId = "IDS_ST3_BD_ALLG_BD_SEITE_ALLE_DESC", CategoryOrder = 2)]
    [PropertyOrder(3)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_1", SvgId = "BD01_01", SvgEditable = true)]
    [PropertyWinAPICtrlID(221)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public Double BetonDeckung_Alle_Seite
    {
      get { return m_BD_Alle_Seite; }
      set
      {
        m_BD_Alle_Seite = value;
        SetVisibility();
        GetActualBetonCover();
      }
    }
    private Double m_BD_Alle_Seite;

    /// <summary>
    /// Side covers 1 to 4 share one setter pattern: store, refresh visibility, re-raise the
    /// averaged cover. They count only while BetonDeckungGleich is false.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_ALLG_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_ALLG_BD_SEITE1", DescriptionId = "IDS_ST3_BD_ALLG_BD_SEITE1_DESC", CategoryOrder = 2)]
    [PropertyOrder(4)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_2", SvgId = "BD02_01", SvgEditable = true)]
    [PropertyWinAPICtrlID(221)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public Double BetonDeckung_Seite1
    {
      get { return m_BD_Seite1; }
      set
      {
        m_BD_Seite1 = value;
        SetVisibility();
        GetActualBetonCover();
      }
    }
    private Double m_BD_Seite1;

    /// <summary>
    /// Same pattern as BetonDeckung_Seite1, for side 2.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_ALLG_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_ALLG_BD_SEITE2", DescriptionId = "IDS_ST3_BD_ALLG_BD_SEITE2_DESC", CategoryOrder = 2)]
    [PropertyOrder(5)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_2", SvgId = "BD02_02", SvgEditable = true)]
    [PropertyWinAPICtrlID(222)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public Double BetonDeckung_Seite2
    {
      get { return m_BD_Seite2; }
      set
      {
        m_BD_Seite2 = value;
        SetVisibility();
        GetActualBetonCover();
      }
    }
    private Double m_BD_Seite2;

    /// <summary>
    /// Same pattern as BetonDeckung_Seite1, for side 3.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_ALLG_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_ALLG_BD_SEITE3", DescriptionId = "IDS_ST3_BD_ALLG_BD_SEITE3_DESC", CategoryOrder = 2)]
    [PropertyOrder(6)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_2", SvgId = "BD02_03", SvgEditable = true)]
    [PropertyWinAPICtrlID(223)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public Double BetonDeckung_Seite3
    {
      get { return m_BD_Seite3; }
      set
      {
        m_BD_Seite3 = value;
        SetVisibility();
        GetActualBetonCover();
      }
    }
    private Double m_BD_Seite3;

    /// <summary>
    /// Same pattern as BetonDeckung_Seite1, for side 4.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_ALLG_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_ALLG_BD_SEITE4", DescriptionId = "IDS_ST3_BD_ALLG_BD_SEITE4_DESC", CategoryOrder = 2)]
    [PropertyOrder(7)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_2", SvgId = "BD02_04", SvgEditable = true)]
    [PropertyWinAPICtrlID(224)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public Double BetonDeckung_Seite4
    {
      get { return m_BD_Seite4; }
      set
      {
        m_BD_Seite4 = value;
        SetVisibility();
        GetActualBetonCover();
      }
    }
    private Double m_BD_Seite4;
    #endregion

    #region #TAB 2 Längsrichtung
    /// <summary>
    /// Top stirrup cover. The previous value goes to m_oAktEing before it is overwritten. The field
    /// itself is then passed by ref to the preview update, so that call can also change the stored
    /// value.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_LAENGS_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_LAENGS_BUEG_O", DescriptionId = "IDS_ST3_BD_LAENGS_BUEG_O_DESC", CategoryOrder = 3)]
    [PropertyOrder(8)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_3", SvgId = "BD03_01", SvgEditable = true)]
    [PropertyWinAPICtrlID(226)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public double BuegDeckOben
    {
      get { return m_dBuegDeckOben; }
      set
      {
        m_oAktEing = m_dBuegDeckOben;
        m_dBuegDeckOben = value;
        // While initialize-by-modify is set, the value is stored and the old one recorded, but the
        // preview is not updated.
        if (m_bInitializeByModify)
          return;
        AktualiseBewKorbInPreview_d(ref m_dBuegDeckOben);
      }
    }
    private double m_dBuegDeckOben;

    /// <summary>
    /// Same pattern as BuegDeckOben, for the lower stirrup cover.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_LAENGS_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_LAENGS_BUEG_U", DescriptionId = "IDS_ST3_BD_LAENGS_BUEG_U_DESC", CategoryOrder = 3)]
    [PropertyOrder(9)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_3", SvgId = "BD03_02", SvgEditable = true)]
    [PropertyWinAPICtrlID(225)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public double BuegDeckUnten
    {
      get { return m_dBuegDeckUnten; }
      set
      {
        m_oAktEing = m_dBuegDeckUnten;
        m_dBuegDeckUnten = value;
        if (m_bInitializeByModify)
          return;
        AktualiseBewKorbInPreview_d(ref m_dBuegDeckUnten);
      }
    }
    private double m_dBuegDeckUnten;

    /// <summary>
    /// Same pattern as BuegDeckOben. Its default is 30 rather than 50.
    /// </summary>
    [GlobalizedProperty(CategoryId = "IDS_ST3_BD_LAENGS_ATTRIBUTE", DisplayNameId = "IDS_ST3_BD_LAENGS_STABD_U", DescriptionId = "IDS_ST3_BD_LAENGS_STABD_U_DESC", CategoryOrder = 3)]
    [PropertyOrder(10)]
    [TypeConverter(typeof(BetondeckungConverter))]
    [Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
    [Browsable(true)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertySvg(ActiveSvgFile = "BT_STUETZE3_BETONDECKUNG_3", SvgId = "BD03_03", SvgEditable = true)]
    [PropertyWinAPICtrlID(267)]
    [PropertyGrResourcesType((GrResourcesType)12211)]
    public Double StabDeck
    {
      get { return m_dStabDeck; }
      set
      {
        m_oAktEing = m_dStabDeck;
        m_dStabDeck = value;
        if (m_bInitializeByModify)
          return;
        AktualiseBewKorbInPreview_d(ref m_dStabDeck);
      }
    }
    private double m_dStabDeck;
    #endregion

    /// <summary>
    /// Fields are assigned directly rather than through the setters, so construction causes no
    /// data-resource writes or events. Both grades start from the data resource's current values.
    /// </summary>
    public Bt_St3_BetDeckung()
    {
      m_BetonGuete = Convert.ToInt32(NemAll_DataResource.rrstwg_C_(12));
      m_StahlGuete = Convert.ToInt32(NemAll_DataResource.getaktuelleStahlguete());
      m_bBDGleich = true;
      m_BD_Alle_Seite = 50.0;
      m_BD_Seite1 = 50.0;
      m_BD_Seite2 = 50.0;
      m_BD_Seite3 = 50.0;
      m_BD_Seite4 = 50.0;
      m_dBuegDeckOben = 50.0; 
      m_dBuegDeckUnten = 50.0;
      m_dStabDeck = 30.0;

      // Must run before SetVisibility, which looks up each command by name and needs the entries
      // to exist.
      AddPropertyCommands();
      // Registers the SVG command that switches the drawing with BetonDeckungGleich.
      SvgCommands.Add(new SvgCheck("BetonDeckungGleich", this));
      SetVisibility();
    }

    //Add all Property-Commands based on the 'Property Name in Code'
    private void AddPropertyCommands()
    {
      #region #TAB 0 Beton
      // Each entry is looked up by the same string in SetVisibility, so the names here and there
      // must match exactly.
      PropertyCommands.Add(new PropertyCommand("BetonMaterialTyp", true, false));
      PropertyCommands.Add(new PropertyCommand("Stahlguete", true, false));
      #endregion

      #region #TAB 1 Allgemein
      PropertyCommands.Add(new PropertyCommand("BetonDeckungGleich", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckung_Alle_Seite", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckung_Seite1", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckung_Seite2", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckung_Seite3", true, false));
      PropertyCommands.Add(new PropertyCommand("BetonDeckung_Seite4", true, false));
      #endregion

      #region #TAB 2 Längsrichtung
      PropertyCommands.Add(new PropertyCommand("BuegDeckOben", true, false));
      PropertyCommands.Add(new PropertyCommand("BuegDeckUnten", true, false));
      PropertyCommands.Add(new PropertyCommand("StabDeck", true, false)); 
      #endregion

    }

    /// <summary>
    /// Makes every cover visible first and then hides one branch, so the result depends only on
    /// m_bBDGleich. With true, sides 1 to 4 are hidden and the shared cover is shown; with false,
    /// it is the reverse.
    /// </summary>
    private void SetVisibility()
    {
      //Tab 0 Beton
      PropertyCommands["BetonMaterialTyp"].Visible = true;
      PropertyCommands["Stahlguete"].Visible = true;
      //Tab 1 Allgemein
      PropertyCommands["BetonDeckungGleich"].Visible = true;
      PropertyCommands["BetonDeckung_Alle_Seite"].Visible = true;
      PropertyCommands["BetonDeckung_Seite1"].Visible = true;
      PropertyCommands["BetonDeckung_Seite2"].Visible = true;
      PropertyCommands["BetonDeckung_Seite3"].Visible = true;
      PropertyCommands["BetonDeckung_Seite4"].Visible = true;
      if (m_bBDGleich)
      {
        PropertyCommands["BetonDeckung_Seite1"].Visible = false;
        PropertyCommands["BetonDeckung_Seite2"].Visible = false;
        PropertyCommands["BetonDeckung_Seite3"].Visible = false;
        PropertyCommands["BetonDeckung_Seite4"].Visible = false;
      }
      else
        PropertyCommands["BetonDeckung_Alle_Seite"].Visible = false;
      //Tab 2 Längsrichtung
      PropertyCommands["BuegDeckOben"].Visible = true;
      PropertyCommands["BuegDeckUnten"].Visible = true;
      PropertyCommands["StabDeck"].Visible = true;
    }

    /// <summary>
    /// Passes no object, an empty string and fixed arguments to the base InitEvent_GO_Selected.
    /// </summary>
    public override void InitPictureInActiveGraphic()
    {
        InitEvent_GO_Selected(null, 8, true, string.Empty, false);

    }

    /// <summary>
    /// Does nothing when no handler is attached; otherwise hands both integer grades to the
    /// handlers.
    /// </summary>
    public void AnchoringLengthAktualize()
    {
      if (AnchoringLengthAktualizeEvent != null)
        this.AnchoringLengthAktualizeEvent(m_BetonGuete, m_StahlGuete);
    }

    /// <summary>
    /// The cover is derived only when someone listens. For example, with the flag false and sides
    /// 40, 50, 60 and 50, the value is (40+50+60+50)/4 = 50. With the flag true, the shared value
    /// is reported and the side values are ignored.
    /// </summary>
    public void GetActualBetonCover()
    {
      if (BetonCoverCalculateEvent != null)
      {
        double betonCover = m_BD_Alle_Seite;
        if (!m_bBDGleich)
          betonCover = (m_BD_Seite1 + m_BD_Seite2 + m_BD_Seite3 + m_BD_Seite4) / 4.0;
        this.BetonCoverCalculateEvent(betonCover);
      }
    }

    /// <summary>
    /// Read by the three longitudinal setters, which skip the preview update while it is true.
    /// Nothing here resets it, so the caller must set it back to false.
    /// </summary>
    public void SetInfo_InitializeByModify(bool bv)
    {
      this.m_bInitializeByModify = bv;
    }

    #region SVG Controlling
    /// <summary>
    /// Tells the SVG handling which drawing belongs to a named property. DrawingId handles only the
    /// name "BetonDeckungGleich".
    /// </summary>
    private class SvgCheck : ISvgCommand
    {
      private string m_Name;
      private Bt_St3_BetDeckung m_Object;

      public SvgCheck(string nome, Bt_St3_BetDeckung obj)
      {
        m_Name = nome;
        m_Object = obj;
      }

      /// <summary>
      /// Uses string.Equals, so the match is exact and case-sensitive; a null name throws a
      /// NullReferenceException.
      /// </summary>
      public virtual bool isNamed(string name)
      {
        return name.Equals(m_Name);
      }

      #region ISvgCommand Members

      [Browsable(false)]
      public string DrawingId
      {
        get
        {
          // True gives the single-value drawing and false the four-side drawing, matching the
          // ActiveSvgFile of the properties visible in each case.
          switch (m_Name)
          {
            case "BetonDeckungGleich":
              if (m_Object.BetonDeckungGleich)
                return "BT_STUETZE3_BETONDECKUNG_1";
              else
                return "BT_STUETZE3_BETONDECKUNG_2";
          }
          // Any other name ends here with an exception.
          throw new InvalidEnumArgumentException();
        }
      }

      [Browsable(false)]
      public string ElementId
      {
        get { return string.Empty; }
      }

      [Browsable(false)]
      public bool EditInPlace
      {
        get { return false; }
      }

      #endregion
    }
    #endregion
  }
}
