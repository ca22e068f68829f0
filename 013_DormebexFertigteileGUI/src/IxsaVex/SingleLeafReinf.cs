/*
 * Property-grid data objects for reinforcement input: PG_SingleLeafReinf_Data holds one instance
 * each of general reinforcement data, steel-grade addresses, overlap, bending, longitudinal bars
 * and transverse bars. Each class registers a PropertyCommand for each browsable property and then
 * sets the Visible flag of those commands. It recomputes these flags whenever a property that
 * drives visibility changes. The reinforcement mode is set on the outer object and pushed into its
 * LE and QE children, which show or hide their own rows from it. The outer object also hides its
 * QE_Bars group in Double mode unless a fixed value is chosen.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Resources;

using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;

using NNET_AktiveGrafik;
using NemNET_Interfaces;
using NIT.BaseDlg;

using Dormebex.DordaVik.PG_Data;

using Dormebex.TypeConverters;
using Dormebex.TypeConverters.ConverterHelper;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.UITypeEditors;
using Dormebex.UnitSystem;

using Dormebex.FertigteileGUI.UC_FT_Bojo;
using Dormebex.FertigteileGUI.TypeConverters;
using Dormebex.Interfaces;
using Dormebex.FertigteileCAD.Standards;
using Dormebex.SyvoLix;
using Dormebex.FertigteileGUI.Converters;

using Dormebex.Fertigteile;
using Dormebex.FertigteileCAD.Parts;

namespace Dormebex.FertigteileGUI.IxsaVex
{
	#region PG_SteelGradeAddresses
	/// <summary>
	/// Holds three steel-grade catalog addresses as uint values. A new instance starts them at 0,
	/// and the rows stay visible whatever the values are.
	/// </summary>
	[GlobalizedType(BaseName = "IxsaVexStringTable",Properties_Sort = false)]
  public class PG_SteelGradeAddresses : PG_BaseClass
  {
    private uint m_MatStGuete;
    private uint m_EisStGuete;
    private uint m_BemStGuete;   

    /// <summary>
    /// The editor, converter and resource attributes are the same on all three addresses; only the
    /// order and the display strings differ.
    /// </summary>
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Stahlguete))]
    [PropertyGrResourcesType(GrResourcesType.grFertKatalog)]
    [PropertyOrderAttribute(0)]
    [GlobalizedProperty(CategoryId = "IDS_STAHLGUETEN", DisplayNameId = "IDS_STAHLGUETE_MATTE",
                                   DescriptionId = "IDS_STAHLGUETE_MATTE_DESC", CategoryOrder = 1)]
    public uint MatStGuete
    {
      get { return m_MatStGuete; }
      set { this.m_MatStGuete = value; }
    }

    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Stahlguete))]
    [PropertyGrResourcesType(GrResourcesType.grFertKatalog)]
    [PropertyOrderAttribute(1)]
    [GlobalizedProperty(CategoryId = "IDS_STAHLGUETEN", DisplayNameId = "IDS_STAHLGUETE_RUNDSTAHL",
                                   DescriptionId = "IDS_STAHLGUETE_RUNDSTAHL_DESC", CategoryOrder = 1)]
    public uint EisStGuete
    {
      get { return m_EisStGuete; }
      set { this.m_EisStGuete = value; }
    }

    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Stahlguete))]
    [PropertyGrResourcesType(GrResourcesType.grFertKatalog)]
    [PropertyOrderAttribute(2)]
    [GlobalizedProperty(CategoryId = "IDS_STAHLGUETEN", DisplayNameId = "IDS_STAHLGUETE_BEMESS",
                                   DescriptionId = "IDS_STAHLGUETE_BEMESS_DESC", CategoryOrder = 1)]
		public uint BemStGuete
    {
      get { return m_BemStGuete; }
      set { this.m_BemStGuete = value; }
    }

		/// <summary>
		/// Commands must be registered before SetVisibility runs, because SetVisibility looks each
		/// row up by property name in PropertyCommands.
		/// </summary>
		public PG_SteelGradeAddresses()
    {
      this.m_MatStGuete = 0;
      this.m_EisStGuete = 0;
      this.m_BemStGuete = 0;

      this.AddPropertyCommands();

      this.SetVisibility();
    }

		/// <summary>
		/// Copies the three addresses from orig_data; a null orig_data throws
		/// NullReferenceException at the first property read. The new instance registers its own
		/// commands rather than taking the original's.
		/// </summary>
		public PG_SteelGradeAddresses(PG_SteelGradeAddresses orig_data)
    {
      this.m_MatStGuete = orig_data.MatStGuete;
      this.m_EisStGuete = orig_data.EisStGuete;
      this.m_BemStGuete = orig_data.BemStGuete;

      this.AddPropertyCommands();

      this.SetVisibility();
    }


    /// <summary>
    /// These strings must match the property names exactly, since SetVisibility addresses the
    /// commands by them.
    /// </summary>
    private void AddPropertyCommands()
    {
      PropertyCommands.Add(new PropertyCommand("MatStGuete", true, false));
      PropertyCommands.Add(new PropertyCommand("EisStGuete", true, false));
      PropertyCommands.Add(new PropertyCommand("BemStGuete", true, false));
    }

    /// <summary>
    /// No condition here hides a row, so all three addresses are always shown.
    /// </summary>
    private void SetVisibility()
    {
      this.PropertyCommands["MatStGuete"].Visible = true;
      this.PropertyCommands["EisStGuete"].Visible = true;
      this.PropertyCommands["BemStGuete"].Visible = true;
    }  

	}//Class PG_SteelGradeAddresses
	#endregion

	#region "PG_SingleLeafReinf_Data"

	#region PG_SingleLeafReinf_Data
	/// <summary>
	/// Container for the whole reinforcement input. It owns the nested groups and the reinforcement
	/// mode, and decides whether the QE_Bars group is shown.
	/// </summary>
	[TypeConverter(typeof(Expandable_SingleLeafReinfConverter))]
	[GlobalizedType(BaseName="IxsaVexStringTable")]
  public class PG_SingleLeafReinf_Data : PG_BaseClass
  {
    /// <summary>
    /// Both constructors create every nested group, so these fields are non-null after construction
    /// unless a setter later assigns null.
    /// </summary>
    private PG_Reinf_Data m_ReinfData;
    private PG_SteelGradeAddresses m_SteelGrades;
    private PG_BarOverlap_Data m_Overlap;
    private PG_BendingAll_Data m_Bending;
    private PG_LE_Data m_LE_Bars;
    private PG_QE_Data m_QE_Bars;

		private NmWaReinforceModeGUI m_ReinfMode;

    public int m_ReinfSide;

		[PropertyOrder(0)]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_BEWEHRUNG",
	                                 DescriptionId = "IDS_BEWEHRUNG", CategoryOrder = 1)]
    public PG_Reinf_Data ReinfData
    {
			get { return m_ReinfData; }
      set { m_ReinfData = value; }
    }

    [PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_STAHLGUETEN",
                                   DescriptionId = "IDS_STAHLGUETEN", CategoryOrder = 1)]
    public PG_SteelGradeAddresses SteelGrades
    {
      get { return m_SteelGrades; }
      set { this.m_SteelGrades = value; }
    }

    [PropertyOrder(2)]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_EISENUEBERSTAND",
                                   DescriptionId = "IDS_EISENUEBERSTAND", CategoryOrder = 1)]
    public PG_BarOverlap_Data Overlap
    {
      get { return m_Overlap; }
      set { this.m_Overlap = value; }
    }

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_BIEGEFORM",
	                                   DescriptionId = "IDS_BIEGEFORM", CategoryOrder = 1)]
    public PG_BendingAll_Data Bending
    {
      get { return m_Bending; }
      set { m_Bending = value; }
    }

    [PropertyOrder(4)]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_LAENGS_EISEN",
                                   DescriptionId = "IDS_LAENGS_EISEN", CategoryOrder = 1)]
    public PG_LE_Data LE_Bars
    {
      get { return m_LE_Bars; }
      set { this.m_LE_Bars = value; }
    }

    /// <summary>
    /// QE_Bars is the only row in this class whose visibility changes; see Set_Visibility.
    /// </summary>
    [PropertyOrder(4)]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_QUER_EISEN",
                                   DescriptionId = "IDS_QUER_EISEN", CategoryOrder = 1)]
    public PG_QE_Data QE_Bars
    {
      get { return m_QE_Bars; }
      set { this.m_QE_Bars = value; }
    }

		/// <summary>
		/// Assigning the mode pushes it into LE_Bars and QE_Bars, which refresh their own rows, and
		/// then re-evaluates the QE_Bars row here. This setter leaves ReinfData.ReinfMode
		/// unchanged; only the constructors write it.
		/// </summary>
		[Browsable(false)]
		public NmWaReinforceModeGUI ReinfMode
		{
			get { return m_ReinfMode; }
			set
			{
				m_ReinfMode = value;
				this.m_LE_Bars.ReinfMode = value;
				this.m_QE_Bars.ReinfMode = value;
				this.Set_Visibility();
			}
		}

		/// <summary>
		/// The children are created first because the following lines write their ReinfMode.
		/// m_ReinfMode has not been assigned yet, so its default enum value reaches the children,
		/// replacing the Single that PG_Reinf_Data and PG_QE_Data set in their own constructors.
		/// </summary>
		public PG_SingleLeafReinf_Data()
    {
      this.m_ReinfData = new PG_Reinf_Data();
      this.m_SteelGrades = new PG_SteelGradeAddresses();
      this.m_Overlap = new PG_BarOverlap_Data();
      this.m_Bending = new PG_BendingAll_Data();
      this.m_LE_Bars = new PG_LE_Data();
      this.m_QE_Bars = new PG_QE_Data();

			m_ReinfData.ReinfMode = m_ReinfMode;
			this.m_LE_Bars.ReinfMode = m_ReinfMode;
			this.m_QE_Bars.ReinfMode = m_ReinfMode;

      this.AddPropertyCommands();

			this.Set_Visibility();
    }

		/// <summary>
		/// Each nested group is a new object built by its own copy constructor, so the copy holds
		/// no reference to orig_data's groups. The copied mode is then written again into
		/// ReinfData, LE_Bars and QE_Bars so that all three agree with it.
		/// </summary>
		public PG_SingleLeafReinf_Data(PG_SingleLeafReinf_Data orig_data)
		{
			this.m_ReinfData = new PG_Reinf_Data(orig_data.ReinfData);
			this.m_SteelGrades = new PG_SteelGradeAddresses(orig_data.SteelGrades);
			this.m_Overlap = new PG_BarOverlap_Data(orig_data.Overlap);
			this.m_Bending = new PG_BendingAll_Data(orig_data.Bending);
			this.m_LE_Bars = new PG_LE_Data(orig_data.LE_Bars);
			this.m_QE_Bars = new PG_QE_Data(orig_data.QE_Bars);
			this.m_ReinfMode = orig_data.m_ReinfMode;

			m_ReinfData.ReinfMode = m_ReinfMode;
			this.m_LE_Bars.ReinfMode = m_ReinfMode;
			this.m_QE_Bars.ReinfMode = m_ReinfMode;

			this.AddPropertyCommands();

			this.Set_Visibility();
		}

		/// <summary>
		/// Public hook to recompute this class's row visibility. The QE_A_Fix and QE_D_Fix setters
		/// on the child only refresh the child's rows. The QE_Bars row here keeps its old state
		/// until this method or the ReinfMode setter runs.
		/// </summary>
		public void Change_ParentVisibility()
		{
			this.Set_Visibility();
		}


    private void AddPropertyCommands()
    {
      PropertyCommands.Add(new PropertyCommand("ReinfData", true, false));
      PropertyCommands.Add(new PropertyCommand("SteelGrades", true, false));
      PropertyCommands.Add(new PropertyCommand("Overlap", true, false));
      PropertyCommands.Add(new PropertyCommand("Bending", true, false));
      PropertyCommands.Add(new PropertyCommand("LE_Bars", true, false));
      PropertyCommands.Add(new PropertyCommand("QE_Bars", true, false));
    }

    /// <summary>
    /// ReinfData, SteelGrades, Overlap, Bending and LE_Bars are always shown. In Double mode
    /// QE_Bars appears only when at least one fixed-value flag is set: with QE_D_Fix true and
    /// QE_A_Fix false it is shown, and with both false it is hidden. In any other mode it is always
    /// shown. This reads m_QE_Bars, so QE_Bars must not be null.
    /// </summary>
    private void Set_Visibility()
    {
			this.PropertyCommands["ReinfData"].Visible = true;
			this.PropertyCommands["SteelGrades"].Visible = true;
      this.PropertyCommands["Overlap"].Visible = true;
      this.PropertyCommands["Bending"].Visible = true;
      this.PropertyCommands["LE_Bars"].Visible = true;

			if (m_ReinfMode == NmWaReinforceModeGUI.Double)
			{
				if(m_QE_Bars.QE_A_Fix || m_QE_Bars.QE_D_Fix)
					this.PropertyCommands["QE_Bars"].Visible = true;
				else
					this.PropertyCommands["QE_Bars"].Visible = false;
			}
			else
				this.PropertyCommands["QE_Bars"].Visible = true;
    }
	}//Class PG_SingleLeafReinf_Data
	#endregion PG_SingleLeafReinf_Data

	#region PG_Reinf_Data
	/// <summary>
	/// General reinforcement inputs. ReinfType chooses between a catalog-based set of rows and a
	/// set of required values. The mode is stored and copied but does not affect which rows appear
	/// here.
	/// </summary>
	[TypeConverter(typeof(Expandable_PG_Reinf_Converter))]
	[GlobalizedType(BaseName="IxsaVexStringTable")]
  public class PG_Reinf_Data : PG_BaseClass
  {
    private double m_fConcreteCover;
    private NemNet_NmFtReinfType m_iReinfType;
    private uint m_ReinforcementTypeCatAddress;
    private double m_fasxRequired;
    private double m_fasyRequired;
    private string m_szSuchkennung;
    private double m_fProzLaengs;

		private NmWaReinforceModeGUI m_ReinfMode;



    [PropertyOrder(0)]
    [TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_BET_DECKUNG",
	                                 DescriptionId = "IDS_BET_DECKUNG_DESC", CategoryOrder = 1)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    public double ConcreteCover
    {
      get { return m_fConcreteCover; }
      set { m_fConcreteCover = value; }
    }

    [PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_BEW_TYPE",
                                   DescriptionId = "IDS_BEW_TYPE_DESC", CategoryOrder = 1)]
    [TypeConverter(typeof(NmFtReinfTypeStr))]
    public NemNet_NmFtReinfType ReinfType
    {
      get { return m_iReinfType; }
      // Changing the type swaps the visible rows at once; see SetVisibility.
      set
      {
        m_iReinfType = value;
        this.SetVisibility();
      }
    }

    [PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_BET_TYP",
                                   DescriptionId = "IDS_BET_TYP_DESC", CategoryOrder = 1)]
    [TypeConverter(typeof(Converter_WallBewehrungsTyp))]
    public uint ReinforcementTypeCatAddress
    {
      get { return m_ReinforcementTypeCatAddress; }
      set { m_ReinforcementTypeCatAddress = value; }
    }

    [PropertyOrder(3)]
    [TypeConverter(typeof(Converter_As))]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_ASX",
                                   DescriptionId = "IDS_ASX_DESC", CategoryOrder = 1)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    public double FasxRequired
    {
      get { return m_fasxRequired; }
      set
      {
        m_fasxRequired = value;
        this.SetVisibility();
      }
    }

    [PropertyOrder(4)]
    [TypeConverter(typeof(Converter_As))]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_ASY",
                                   DescriptionId = "IDS_ASY_DESC", CategoryOrder = 1)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    public double FasyRequired
    {
      get { return m_fasyRequired; }
      set { m_fasyRequired = value; }
    }

    [PropertyOrder(5)]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_SUCHKENNUNG",
                                   DescriptionId = "IDS_SUCHKENNUNG_DESC", CategoryOrder = 1)]
    public string Suchkennung
    {
      get { return m_szSuchkennung; }
      set { m_szSuchkennung = value; }
    }

    [PropertyOrder(6)]
		[GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_QUER_ANTEIL",
                                   DescriptionId = "IDS_QUER_ANTEIL_DESC", CategoryOrder = 1)]
    [TypeConverter(typeof(Converter_Percent))]
    [PropertyDecPlaces(DecimalPlaces = 2)]
    public double ProzLaengs
    {
      get { return m_fProzLaengs; }
      set { m_fProzLaengs = value; }
    }

		/// <summary>
		/// SetVisibility does not read the mode, so setting it only re-runs the ReinfType-based
		/// layout.
		/// </summary>
		[Browsable(false)]
		public NmWaReinforceModeGUI ReinfMode
		{
			get { return m_ReinfMode; }
			set
			{
				m_ReinfMode = value;
				this.SetVisibility();
			}
		}

    /// <summary>
    /// Starts with the Typ type and Single mode, so the first layout shows ConcreteCover,
    /// ReinfType, ReinforcementTypeCatAddress and Suchkennung. Commands are added before
    /// SetVisibility, which indexes them by name.
    /// </summary>
    public PG_Reinf_Data()
    {
      this.m_fConcreteCover = 0.0;

      m_iReinfType = NemNet_NmFtReinfType.Typ;

      this.m_ReinforcementTypeCatAddress = 0;
      this.m_fasxRequired = 0.0;
      this.m_fasyRequired = 0.0;
      this.m_szSuchkennung = String.Empty;
      this.m_fProzLaengs = 0.0;

			m_ReinfMode = NmWaReinforceModeGUI.Single;

      this.AddPropertyCommands();

      this.SetVisibility();

      this.AddValidationCommands();
    }

		/// <summary>
		/// Fields are written directly rather than through the ReinfType and FasxRequired setters.
		/// Those setters call SetVisibility, which would look up commands before
		/// AddPropertyCommands has registered them.
		/// </summary>
		public PG_Reinf_Data(PG_Reinf_Data orig_data)
    {
      m_iReinfType = orig_data.m_iReinfType;
      this.m_szSuchkennung = orig_data.Suchkennung;
      this.m_fProzLaengs = orig_data.ProzLaengs;
      this.m_fConcreteCover = orig_data.ConcreteCover;
      this.m_ReinforcementTypeCatAddress = orig_data.ReinforcementTypeCatAddress;
      this.m_fasxRequired = orig_data.FasxRequired;
      this.m_fasyRequired = orig_data.FasyRequired;
			this.m_ReinfMode = orig_data.m_ReinfMode;

      this.AddPropertyCommands();

      this.SetVisibility();

      this.AddValidationCommands();
    }


    private void AddPropertyCommands()
    {
      PropertyCommands.Add(new PropertyCommand("ConcreteCover", true, false));
      PropertyCommands.Add(new PropertyCommand("ReinfType", true, false));
      PropertyCommands.Add(new PropertyCommand("ReinforcementTypeCatAddress", true, false));
      PropertyCommands.Add(new PropertyCommand("FasxRequired", true, false));
      PropertyCommands.Add(new PropertyCommand("FasyRequired", true, false));
      PropertyCommands.Add(new PropertyCommand("Suchkennung", true, false));
      PropertyCommands.Add(new PropertyCommand("ProzLaengs", true, false));
    }

    /// <summary>
    /// Typ shows ReinforcementTypeCatAddress and Suchkennung and hides FasxRequired, FasyRequired
    /// and ProzLaengs. Any other type value inverts those five. ConcreteCover and ReinfType stay
    /// visible in both cases.
    /// </summary>
    private void SetVisibility()
    {
      PropertyCommands["ConcreteCover"].Visible = true;
      PropertyCommands["ReinfType"].Visible = true;

      // Katalogbewehrung
      if (m_iReinfType == NemNet_NmFtReinfType.Typ)
      {
        PropertyCommands["ReinforcementTypeCatAddress"].Visible = true;

        PropertyCommands["FasxRequired"].Visible = false;
        PropertyCommands["FasyRequired"].Visible = false;
        PropertyCommands["Suchkennung"].Visible = true;
        PropertyCommands["ProzLaengs"].Visible = false;
      }
      else
      {
        PropertyCommands["ReinforcementTypeCatAddress"].Visible = false;

        PropertyCommands["FasxRequired"].Visible = true;
        PropertyCommands["FasyRequired"].Visible = true;
        PropertyCommands["Suchkennung"].Visible = false;
        PropertyCommands["ProzLaengs"].Visible = true;
      }
    }



		/// <summary>
		/// Registers bounds 0.0 and 100000.0 for the four numeric inputs.
		/// ReinforcementTypeCatAddress and Suchkennung get no validation entry.
		/// </summary>
		private void AddValidationCommands()
    {
      this.PropertyValidationCommands.Add(new PropertyValidationCommand("ConcreteCover", 0.0, 100000.0));
      this.PropertyValidationCommands.Add(new PropertyValidationCommand("FasxRequired", 0.0, 100000.0));
      this.PropertyValidationCommands.Add(new PropertyValidationCommand("FasyRequired", 0.0, 100000.0));
      this.PropertyValidationCommands.Add(new PropertyValidationCommand("ProzLaengs", 0.0, 100000.0));
    }

	}//Class PG_Reinf_Data
	#endregion PG_Reinf_Data


	#region PG_QE_Data
  /// <summary>
  /// Transverse-bar options: two checkboxes, each enabling one fixed-value row, QE_D1_Fix as a uint
  /// and QE_fA1_Fix as a double. The mode decides whether the checkboxes themselves are shown.
  /// </summary>
  [TypeConverter(typeof(Expandable_QEConverter))]
	[GlobalizedType(BaseName="IxsaVexStringTable")]
	public class PG_QE_Data : PG_BaseClass
  {
    private bool m_bQE_D_Fix;
    private uint m_QE_D1_Fix;

    private bool m_bQE_A_Fix;
    private double m_QE_fA1_Fix;

		private NmWaReinforceModeGUI m_ReinfMode;



		[GlobalizedProperty(CategoryId = "IDS_QUER_EISEN", DisplayNameId = "IDS_QE_D_FIX",
	                                 DescriptionId = "IDS_QE_D_FIX_DESC", CategoryOrder = 1)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    [PropertyOrder(0)]
    public bool QE_D_Fix
    {
      get { return m_bQE_D_Fix; }
      // Toggling the flag shows or hides QE_D1_Fix immediately. The stored value is kept while the
      // row is hidden.
      set 
      {
        m_bQE_D_Fix = value;
        this.SetVisibility();
      }
    }

		[GlobalizedProperty(CategoryId = "IDS_QUER_EISEN", DisplayNameId = "IDS_QE_D_FIX_VALUE",
		                               DescriptionId = "IDS_QE_D_FIX_VALUE_DESC", CategoryOrder = 1)]
    [PropertyOrder(1)]
    [TypeConverter(typeof(Converter_Durchmesser))]
    public uint QE_D1_Fix
    {
      get { return m_QE_D1_Fix; }
      set { m_QE_D1_Fix = value; }
    }

		[GlobalizedProperty(CategoryId = "IDS_QUER_EISEN", DisplayNameId = "IDS_QE_A_FIX",
		                               DescriptionId = "IDS_QE_A_FIX_DESC", CategoryOrder = 1)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    [PropertyOrder(2)]
    public bool QE_A_Fix
    {
      get { return m_bQE_A_Fix; }
      // Works like QE_D_Fix, but for the QE_fA1_Fix row.
      set
      {
        m_bQE_A_Fix = value;
        this.SetVisibility();
      }
    }

		[GlobalizedProperty(CategoryId = "IDS_QUER_EISEN", DisplayNameId = "IDS_QE_A_FIX_VALUE",
	                                 DescriptionId = "IDS_QE_A_FIX_VALUE_DESC", CategoryOrder = 1)]
    [PropertyOrder(3)]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    public double QE_fA1_Fix
    {
      get { return m_QE_fA1_Fix; }
      set { m_QE_fA1_Fix = value; }
    }

		[Browsable(false)]
		public NmWaReinforceModeGUI ReinfMode
		{
			get { return m_ReinfMode; }
			set
			{
				m_ReinfMode = value;
				this.SetVisibility();
			}
		}

    /// <summary>
    /// Both flags start false and the mode starts as Single, so only the two checkboxes are visible
    /// at first.
    /// </summary>
    public PG_QE_Data()
    {
      this.m_bQE_D_Fix = false;
      this.m_QE_D1_Fix = 0;

      this.m_bQE_A_Fix = false;
      this.m_QE_fA1_Fix = 0.0;

			m_ReinfMode = NmWaReinforceModeGUI.Single;

      this.AddPropertyCommands();

      this.SetVisibility();

      this.AddValidationCommands();
    }

		/// <summary>
		/// Fields are assigned directly, before any command exists. The copied flags and mode then
		/// set the whole layout in the single SetVisibility call below.
		/// </summary>
		public PG_QE_Data(PG_QE_Data orig_data)
    {
      this.m_bQE_D_Fix = orig_data.QE_D_Fix;
      this.m_QE_D1_Fix = orig_data.QE_D1_Fix;
      this.m_bQE_A_Fix = orig_data.QE_A_Fix;
      this.m_QE_fA1_Fix = orig_data.QE_fA1_Fix;
			this.m_ReinfMode = orig_data.m_ReinfMode;

      this.AddPropertyCommands();

      this.SetVisibility();

      this.AddValidationCommands();
    }

    /// <summary>
    /// SetVisibility looks these commands up by name, so their registration order does not matter
    /// to it.
    /// </summary>
    private void AddPropertyCommands()
    {
      PropertyCommands.Add(new PropertyCommand("QE_D_Fix", true, false));
      PropertyCommands.Add(new PropertyCommand("QE_A_Fix", true, false));
      PropertyCommands.Add(new PropertyCommand("QE_D1_Fix", true, false));
      PropertyCommands.Add(new PropertyCommand("QE_fA1_Fix", true, false));
    }

    /// <summary>
    /// Checkbox rows depend only on the mode, and value rows only on their own flag. For example,
    /// in Double mode with QE_D_Fix true (copied from an instance that had it set), both checkboxes
    /// are hidden but QE_D1_Fix stays visible.
    /// </summary>
    private void SetVisibility()
    {
			if(m_ReinfMode == NmWaReinforceModeGUI.Single)
			{
				PropertyCommands["QE_D_Fix"].Visible = true;
				PropertyCommands["QE_A_Fix"].Visible = true;
			}
			else
			{
				PropertyCommands["QE_D_Fix"].Visible = false;
				PropertyCommands["QE_A_Fix"].Visible = false;
			}

      if (m_bQE_D_Fix)
        PropertyCommands["QE_D1_Fix"].Visible = true;
      else
        PropertyCommands["QE_D1_Fix"].Visible = false;

      if (m_bQE_A_Fix)
        PropertyCommands["QE_fA1_Fix"].Visible = true;
      else
        PropertyCommands["QE_fA1_Fix"].Visible = false;
    }

		#region Validation

		/// <summary>
		/// Only QE_fA1_Fix gets bounds, 0.0 to 100000.0; QE_D1_Fix has no validation entry here.
		/// </summary>
		private void AddValidationCommands()
		{
			this.PropertyValidationCommands.Add(new PropertyValidationCommand("QE_fA1_Fix", 0.0, 100000.0));
		}

		#endregion
	}//Class PG_QE_Data
	#endregion PG_QE_Data

	#endregion
}//namespace
