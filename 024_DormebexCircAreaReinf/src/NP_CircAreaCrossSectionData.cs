/*
 * Holds the material, concrete cover, bar placement and margin offset settings of one cross
 * section and shows them in a property grid. Most setters store the value, call UpdateDependencies
 * to derive the other values, and raise NotificationEvent with a flag saying whether geometry must
 * be rebuilt. SetContourLength supplies the length to lay bars along. Until that length is
 * positive, no bar count, spacing or margin offset is derived. The margin distribution is kept as
 * its localized display text and mapped to a code 0–4 through m_MarginOptionTable. The constructor
 * must fill that table and register the property and validation commands before SetVisibility
 * runs, because UpdateDependencies uses all three.
 */
using System;
using System.Collections;
using System.ComponentModel;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using System.Windows.Forms;
using System.Xml.Serialization;
using Dormebex.UITypeEditors;
using Dormebex.TypeEditors;
using Dormebex.DordaVik.PG_Data;

using Dormebex.SyvoLix.Converters;

namespace Dormebex.CircAreaReinf
{
	//********************************************************************************
	/// <summary>
	///  class for cross section values
	/// </summary>
	//********************************************************************************
	[GlobalizedType(BaseName = "NP_CircAreaPropStringTable")]
	[TypeConverter(typeof(Expandable_CrossSectionDataConverter))]
	public class NP_CircAreaCrossSectionData : PG_BaseClass
	{

		#region ***** Notification to outside

		/// <summary>
		/// Raised by every setter that changes the calculation. The Boolean argument is true when
		/// geometry has to be recalculated and false for material-only changes.
		/// </summary>
		public event NotificationHandler NotificationEvent;

		/// <summary>
		/// Does nothing when no handler is attached, so setters can run before anyone subscribes.
		/// </summary>
		void SendNotification( Boolean RecalcGeo )
		{
			if ( NotificationEvent != null )
				NotificationEvent( RecalcGeo );
		}

		#endregion

		#region ***** Zeichnung für Bemaßung

		/// <summary>
		/// Name of the drawing chosen by SetSvgFile; read through ActiveSvgFile.
		/// </summary>
		string m_SvgFile;

		public event ActiveSvgFileChanged_Delegate SvgFileChanged;

		/// <summary>
		/// Not serialized and hidden from the grid. Assigning it only stores the name;
		/// SvgFileChanged is raised by SetSvgFile alone.
		/// </summary>
		[XmlIgnore]
		[Browsable(false)]
		public string ActiveSvgFile
		{
			get
			{
				return m_SvgFile;
			}
			set
			{
				m_SvgFile = value;
			}
		}
		#endregion
		#region ***** Membervariables

		int m_StartPosition;		
		/// <summary>
		/// Excluded from XML, so it is not restored from saved data. It is limited to 1..9999 by
		/// AddValidationCommands and requests a geometry recalculation when set.
		/// </summary>
		[XmlIgnore]
		[GlobalizedProperty(CategoryId = "IDSR_MATERIAL_CTG",
						DisplayNameId = "IDSR_MATERIAL_START_POSITION",
						DescriptionId = "IDSR_MATERIAL_START_POSITION_DESC",
						CategoryOrder=1)]
		[PropertyOrder(0)]
		public int StartPosition
		{
			get 
			{
				return m_StartPosition;
			}
			set
			{
				m_StartPosition = value;
				SendNotification(true);
			}
		}

		int m_ConcreteQuality; // Concrete strength (general)
		/// <summary>
		/// The constructor reads this value back from the data resource with the same index 12 that
		/// the setter writes.
		/// </summary>
		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "IDSR_MATERIAL_CTG",
						DisplayNameId = "IDSR_MATERIAL_CONCRETEQUALITY",
						DescriptionId = "IDSR_MATERIAL_CONCRETEQUALITY_DESC",
						CategoryOrder=1)]
		[TypeConverter(typeof(Converter_IngBauBetonGuete))]		
		public int ConcreteQuality
		{
			get
			{
				return m_ConcreteQuality;
			}
			set
			{
				m_ConcreteQuality = value;

				// Pushes the new quality to the shared data resource so that other code reading it
				// sees the change.
				NemAll_DataResource.rrstwp_C_(12, Convert.ToDouble(m_ConcreteQuality));

				// Looks up the strength for the chosen quality and stores it separately through
				// setBetonguete.
				double dTem = NemAll_ReinfNorm.ReinfNorm_GetConcreteStrength(m_ConcreteQuality, -1);

				NemAll_DataResource.setBetonguete(dTem);
				
				SendNotification( false );
			}
        }

        int m_SteelQuality; // steel strength (general)
		/// <summary>
		/// Excluded from XML. The constructor seeds it from the data resource's current steel
		/// quality instead.
		/// </summary>
		[PropertyOrder(2)]
		[XmlIgnore]
		[GlobalizedProperty(CategoryId = "IDSR_MATERIAL_CTG",
						DisplayNameId = "IDSR_MATERIAL_STEELQUALITY",
						DescriptionId = "IDSR_MATERIAL_STEELQUALITY_DESC",
						CategoryOrder=1)]
		[TypeConverter(typeof(Converter_IngBauStahlGuete))]		
		public int SteelQuality
		{
			get
			{
				return m_SteelQuality;
			}
			set
			{
				// Starts non-zero so that a value of zero or less is rejected by the check below
				// and the stored quality stays unchanged.
				int nRet = 1;

				// glob. steel quality is independent of the fix value
				if (value > 0)
				{
					// May change value through the ref argument. Any non-zero return aborts the
					// setter before anything is stored.
					nRet = NemAll_DataResource.set_akt_qsreihen(ref value);
				}

				if (nRet != 0)
					return;

				m_SteelQuality = value;

				NemAll_DataResource.setaktuelleStahlguete(Convert.ToDouble(m_SteelQuality));

				// Hole ggf geänderten Durchmesser
				double dOld = BarDiameter;
				// The current diameter is handed to krstwb, which may replace it and reports a
				// status through nRet.
				double dStd=dOld;
				NemAll_Ingbau.krstwb( ref dStd, ref nRet );
				if ( dStd != dOld )
				{
					// If krstwb fails or returns zero or less, the diameter falls back to 10.0.
					// Assigning through the property runs UpdateDependencies and sends its own
					// geometry notification.
					BarDiameter = (nRet == 0 && dStd > 0.0)? dStd: 10.0;
				}

				// Sent in addition to any notification already raised by the BarDiameter
				// assignment above.
				SendNotification( false );
			}
		}

		double m_BarDiameter;
		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_Diameter))]		
		[GlobalizedProperty(CategoryId = "IDSR_MATERIAL_CTG",
						DisplayNameId = "IDSR_MATERIAL_DIAMETER",
						DescriptionId = "IDSR_MATERIAL_DIAMETER_DESC",
						CategoryOrder=1)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="DU", SvgEditable=true)]
		[PropertyDecPlaces(DecimalPlaces = 0)]
		public double BarDiameter
		{
			get
			{
				return m_BarDiameter;
			}
			set
			{
				m_BarDiameter = value;    
				// The diameter enters the free length, the count or spacing, the reinforcement
				// extent and the minimum spacing, so all of these are recomputed.
				UpdateDependencies();
				SendNotification( true );
			}
		}

		bool m_ContinuousCalculation;		
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(4)]
		[TypeConverter(typeof (Converter_CheckBox))]
		[GlobalizedProperty(CategoryId = "IDSR_MATERIAL_CTG",
						DisplayNameId = "IDSE_CALCULATION_LFDM",
						DescriptionId = "IDSE_CALCULATION_LFDM_DESC",
						CategoryOrder=1)]
		public bool ContinuousCalculation
		{
			get
			{
				return m_ContinuousCalculation ;
			}
			set
			{
				m_ContinuousCalculation = false;
			}
		}

		double m_LengthFactor;
		/// <summary>
		/// Shown only while ContinuousCalculation is true; see SetVisibility.
		/// </summary>
		[PropertyOrder(5)]
		[PropertyDecPlaces(DecimalPlaces = 2)]
		[TypeConverter(typeof(Converter_Round_Double))]
		[GlobalizedProperty(CategoryId = "IDSR_MATERIAL_CTG",
						DisplayNameId = "IDSE_CALCULATION_LENGTHFAKTOR",
						DescriptionId = "IDSE_CALCULATION_LENGTHFAKTOR_DESC",
						CategoryOrder=1)]
		public double LengthFactor
		{
			get
			{
				return m_LengthFactor;
			}
			set
			{
				m_LengthFactor = value;
				SendNotification( false );
			}
		}

		bool m_EqualCCCoverage;		
		[GlobalizedProperty(CategoryId = "IDSR_REGION_CTG",
						DisplayNameId = "IDSR_REGION_EQUAL_CCCOVERAGE",
						DescriptionId = "IDSR_REGION_EQUAL_CCCOVERAGE_DESC",
						CategoryOrder=2)]
		[Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(6)]
		[TypeConverter(typeof(Converter_CheckBox))]
		public bool EqualCCCoverage
		{
			get
			{
				return m_EqualCCCoverage;
			}
			set
			{
				m_EqualCCCoverage = value;
				// SetVisibility switches between the single cover row and the three separate rows.
				// It also runs UpdateDependencies, which copies the overall cover into the
				// separate covers when they are equal.
				SetVisibility();
				SetSvgFile();
				SendNotification( true );
			}
		}

		/// <summary>
		/// When EqualCCCoverage is true, this value overwrites the start, end and along covers in
		/// UpdateDependencies.
		/// </summary>
		double m_ConcreteCoverageOverall; // Betondeckung		
		[TypeConverter(typeof(BetondeckungConverter))]		
		[GlobalizedProperty(CategoryId = "IDSR_REGION_CTG",
						DisplayNameId = "IDSR_REGION_CCCOVERAGE_OVERALL",
						DescriptionId = "IDSR_REGION_CCCOVERAGE_OVERALL_DESC",
						CategoryOrder=2)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BD", SvgEditable=true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(7)]
		public double ConcreteCoverageOverall
		{
			get
			{
				return m_ConcreteCoverageOverall;
			}
			set
			{
				m_ConcreteCoverageOverall = value;
				UpdateDependencies();
				SendNotification( true );
			}
		}
	
		double m_ConcreteCoverageStart;		
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(8)]
		[TypeConverter(typeof(BetondeckungConverter))]		
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BDA", SvgEditable=true)]
		[GlobalizedProperty(CategoryId = "IDSR_REGION_CTG",
						DisplayNameId = "IDSR_REGION_CCCOVERAGE_START",
						DescriptionId = "IDSR_REGION_CCCOVERAGE_START_DESC",
						CategoryOrder=2)]
		public double ConcreteCoverageStart
		{
			get
			{
				return m_ConcreteCoverageStart;
			}
			set
			{
				m_ConcreteCoverageStart = value;
				UpdateDependencies();
				SendNotification( true );
			}
		}

		double m_ConcreteCoverageEnd;
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(9)]
		[TypeConverter(typeof(BetondeckungConverter))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BDE", SvgEditable=true)]
		[GlobalizedProperty(CategoryId = "IDSR_REGION_CTG",
						DisplayNameId = "IDSR_REGION_CCCOVERAGE_END",
						DescriptionId = "IDSR_REGION_CCCOVERAGE_END_DESC",
						CategoryOrder=2)]
		public double ConcreteCoverageEnd
		{
			get
			{
				return m_ConcreteCoverageEnd;
			}
			set
			{
				m_ConcreteCoverageEnd = value;
				UpdateDependencies();
				SendNotification( true );
			}
		}

		/// <summary>
		/// Not part of the placement arithmetic in UpdateDependencies, so it only triggers a
		/// notification.
		/// </summary>
		double m_ConcreteCoverageAlong;		
		[GlobalizedProperty(CategoryId = "IDSR_REGION_CTG",
						DisplayNameId = "IDSR_REGION_CCCOVERAGE_ALONG",
						DescriptionId = "IDSR_REGION_CCCOVERAGE_ALONG_DESC",
						CategoryOrder=2)]
		[PropertyOrder(10)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BDV", SvgEditable=true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(BetondeckungConverter))]		
		public double ConcreteCoverageAlong
		{
			get
			{
				return m_ConcreteCoverageAlong;
			}
			set
			{
				m_ConcreteCoverageAlong = value;
				SendNotification( true );
			}
		}

		/// <summary>
		/// Limited to 1..10 by its attribute. Unlike most settings it sends no geometry
		/// recalculation.
		/// </summary>
		int m_PlacementObjectFactor;
		[PropertyOrder(11)]
		[GlobalizedProperty(CategoryId = "IDSR_PLACEMENT_CTG",
						DisplayNameId = "IDSR_PLACEMENT_OBJECTFACTOR",
						DescriptionId = "IDSR_PLACEMENT_OBJECTFACTOR_DESC",
						CategoryOrder=3)]
		[PropertyMinMaxInteger(MinIntValueAtt = 1, MaxIntValueAtt = 10, StepIntValueAtt = 1)]
		[TypeConverter(typeof(Converter_FreeMinMaxInteger))]
		public int PlacementObjectFactor
		{
		get
		{
			return m_PlacementObjectFactor ;
		}
		set
		{ 
			m_PlacementObjectFactor = value;
			SendNotification( false );
		}
	    }	

		int m_PlacementPosFactor;
		[PropertyOrder(12)]
		[TypeConverter(typeof(Converter_FreeMinMaxInteger))]
		[GlobalizedProperty(CategoryId = "IDSR_PLACEMENT_CTG",
						DisplayNameId = "IDSR_PLACEMENT_POSFACTOR",
						DescriptionId = "IDSR_PLACEMENT_POSFACTOR_DESC",
						CategoryOrder=3)]
		[PropertyMinMaxInteger(MinIntValueAtt = 1, MaxIntValueAtt = 10, StepIntValueAtt = 1)]
		public int PlacementPosFactor
		{
			get
			{
				return m_PlacementPosFactor;
			}
			set
			{
				m_PlacementPosFactor = value;
				SendNotification( true );
			}
        }

        int m_PlacementNumber;
        [TypeConverter(typeof(Converter_FreeMinMaxInteger))]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="ANZ", SvgEditable=true)]
		[PropertyOrder(13)]
		[GlobalizedProperty(CategoryId = "IDSR_PLACEMENT_CTG",
						DisplayNameId = "IDSR_PLACEMENT_NUMBER",
						DescriptionId = "IDSR_PLACEMENT_NUMBER_DESC",
						CategoryOrder=3)]
		[PropertyMinMaxInteger(MinIntValueAtt = 0, MaxIntValueAtt = 50, StepIntValueAtt = 5)]
		public int PlacementNumber
		{
			get
			{
				return m_PlacementNumber ;
			}
			set
			{ 
				m_PlacementNumber = value;
				// Switching the mode to count must happen before UpdateDependencies. Otherwise the
				// distance branch would recompute the count and overwrite the value just entered.
				NumberOrDistance = 1;
				UpdateDependencies();
				SendNotification( true );
			}
		}

		double m_PlacementDistance;
		[PropertyOrder(14)]
		[GlobalizedProperty(CategoryId = "IDSR_PLACEMENT_CTG",
						DisplayNameId = "IDSR_PLACEMENT_DISTANCE",
						DescriptionId = "IDSR_PLACEMENT_DISTANCE_DESC",
						CategoryOrder=3)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="ABST", SvgEditable=true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(EisenabstandConverter))]
		
		public double PlacementDistance
		{
			get
			{
				return m_PlacementDistance ;
			}
			set
			{ 
				m_PlacementDistance = value;
				// Switches to distance mode before recalculating, so the count is derived from
				// this spacing and not the other way round.
				NumberOrDistance = 0;
				UpdateDependencies();
				SendNotification( true );
			}
		}
		
		/// <summary>
		/// 0 means the spacing is given and the count derived; 1 means the count is given and the
		/// spacing derived. The grid shows it read-only, so it changes only through PlacementNumber
		/// and PlacementDistance.
		/// </summary>
		int m_NumberOrDistance;
        [GlobalizedProperty(CategoryId = "IDSR_PLACEMENT_CTG",
                        DisplayNameId = "IDSR_PLACEMENT_NUMBER_OR_DISTANCE",
                        DescriptionId = "IDSR_PLACEMENT_NUMBER_OR_DISTANCE_DESC",
                        CategoryOrder=3)]
        [PropertyOrder(15)]
        [TypeConverter(typeof(NP_NumberOrDistance))]
		public int NumberOrDistance
		{
			get
			{
				return m_NumberOrDistance ;
			}
			set
			{ 
				m_NumberOrDistance = value;	
				SetSvgFile();
			}
        }

		/// <summary>
		/// Read-only in the grid. UpdateDependencies overwrites it on every recalculation, so
		/// values assigned here do not last.
		/// </summary>
		double m_PlacementReinfExtent;        
		[PropertyOrder(16)]
		[PropertyDecPlaces(DecimalPlaces = 2)]
        [TypeConverter(typeof(Converter_Round_Double))]
		[GlobalizedProperty(CategoryId = "IDSR_PLACEMENT_CTG",
						DisplayNameId = "IDSR_PLACEMENT_REINFEXTENT",
						DescriptionId = "IDSR_PLACEMENT_REINFEXTENT_DESC",
						CategoryOrder=3)]
		public double PlacementReinfExtent
		{
			get
			{
				return m_PlacementReinfExtent ;
			}
			set
			{ 
				m_PlacementReinfExtent = value;
			}
        }

		/// <summary>
		/// Holds the localized display text of the chosen option, which is also the key into
		/// m_MarginOptionTable. A string not in the table makes the code lookups fail.
		/// </summary>
		private string m_MarginOffsetDistribution;
		[PropertyOrder(17)]
		[GlobalizedProperty(CategoryId = "IDSR_MARGIN_OFFSET_CTG",
						DisplayNameId = "IDSR_MARGIN_OFFSET_DISTRIBUTION",
						DescriptionId = "IDSR_MARGIN_OFFSET_DISTRIBUTION_DESC",
						CategoryOrder=4)]
		[PropertyGrResourcesType(GrResourcesType.GR_IMAGE_ANALYSIS_PIXEL8_RES)]
		[Editor(typeof(ComboDynamicEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(ComboDynamicConverter))]
		public string MarginOffsetDistribution
		{
			get
			{
				return m_MarginOffsetDistribution;
			}
			set
			{
				m_MarginOffsetDistribution = value; 
				SetVisibility();
				SendNotification( true );
			}
		}

		double m_MarginOffsetStartValue;
		[GlobalizedProperty(CategoryId = "IDSR_MARGIN_OFFSET_CTG",
						DisplayNameId = "IDSR_MARGIN_OFFSET_STARTVALUE",
						DescriptionId = "IDSR_MARGIN_OFFSET_STARTVALUE_DESC",
						CategoryOrder=4)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyOrder(18)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="RABANF", SvgEditable=true)]
		public double MarginOffsetStartValue
		{
			get
			{
				return m_MarginOffsetStartValue;
			}
			set
			{
				m_MarginOffsetStartValue = value;
				// Code 3 keeps the start offset as entered and derives the end offset. For
				// example, a remainder of 130 with a start of 50 gives an end of 80.
				MarginOffsetDistributionValue = 3;
				UpdateDependencies();
				SendNotification( true );
			}
		}

		double m_MarginOffsetEndValue;
		[GlobalizedProperty(CategoryId = "IDSR_MARGIN_OFFSET_CTG",
						DisplayNameId = "IDSR_MARGIN_OFFSET_ENDVALUE",
						DescriptionId = "IDSR_MARGIN_OFFSET_ENDVALUE_DESC",
						CategoryOrder=4)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyOrder(19)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="RABEND", SvgEditable=true)]
		public double MarginOffsetEndValue
		{
			get
			{
				return m_MarginOffsetEndValue;
			}
			set
			{
				m_MarginOffsetEndValue = value;
				// Code 4 keeps the end offset and derives the start offset as remainder minus end.
				MarginOffsetDistributionValue = 4;
				UpdateDependencies();
				SendNotification( true );
			}
		}
		#endregion


		#region ***** Constructor

		/// <summary>
		/// Sets defaults. Concrete quality, steel quality and diameter are read from the shared
		/// data resource; the rest are fixed values.
		/// </summary>
		public NP_CircAreaCrossSectionData() : base()
		{
			m_ContinuousCalculation = false;
			m_LengthFactor = 1.1;

			m_ConcreteQuality = Convert.ToInt32(NemAll_DataResource.rrstwg_C_(12));
			m_SteelQuality = Convert.ToInt32(NemAll_DataResource.getaktuelleStahlguete());
			m_BarDiameter = NemAll_DataResource.rrstwg_C_( 40 );
			m_EqualCCCoverage = true;
			m_ConcreteCoverageOverall = 100.0;
			m_ConcreteCoverageStart = 30.0;
			m_ConcreteCoverageEnd = 30.0;
			m_ConcreteCoverageAlong = 30.0;				
			m_PlacementObjectFactor = 1;
			m_PlacementPosFactor = 1;
			m_PlacementNumber = 0;
			m_PlacementDistance = 200.0;
			m_PlacementReinfExtent = 20.0;

			// Must run before SetVisibility, whose UpdateDependencies call looks up the current
			// distribution in this table.
			InitMarginOptionTable();
			m_MarginOffsetStartValue = 0.0;
			m_MarginOffsetEndValue = 0.0;
			// A zero length sends the first UpdateDependencies into its branch with no
			// calculation, so no count or offsets are derived yet.
			m_ContourLength = 0.0;
			m_NumberOrDistance = 0;

			AddPropertyCommands();
			AddValidationCommands();
			
			// Needs both command lists registered above, because it sets Visible and ReadOnly
			// flags and validation limits by property name.
			SetVisibility();
			if (SvgFileChanged != null)
				SvgFileChanged(m_SvgFile, string.Empty);
		}
		/// <summary>
		/// Takes the length to lay bars along and recomputes all placement values. It raises no
		/// NotificationEvent.
		/// </summary>
		public void SetContourLength(double Length)
		{
			m_ContourLength = Length;
			UpdateDependencies();
		}

		/// <summary>
		/// Reads and writes the numeric code of the current distribution through
		/// m_MarginOptionTable.
		/// </summary>
		[Browsable(false)]
		public int MarginOffsetDistributionValue
		{
			get
			{
				return (int)m_MarginOptionTable[m_MarginOffsetDistribution];
			}
			set
			{
				// Searches the table for the first entry with the given code and selects its text.
				// If no entry matches, the selection stays unchanged. The field is written
				// directly, so no setter logic or notification runs from inside
				// UpdateDependencies.
				IDictionaryEnumerator dict = m_MarginOptionTable.GetEnumerator();
				while (dict.MoveNext())
				{
					DictionaryEntry de = dict.Entry;
					if ((int)de.Value == value)
					{
						m_MarginOffsetDistribution = (string)dict.Entry.Key;
						return;
					}
				}
			}
		}
		public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
		{
			base.SelectedItemChanged(sender, e);
			// A null old selection means the grid has just received its first selection, so the
			// drawing is chosen then.
			if ( e.OldSelection == null )
			{
				SetSvgFile();
			}
		}
		

		#endregion
		/// <summary>
		/// Registers a command entry for each grid property, marks three of them read-only, and
		/// fills the combo for the margin distribution.
		/// </summary>
		private void AddPropertyCommands()
		{

			PropertyCommands.Add(new PropertyCommand("StartPosition", true, false));
			PropertyCommands.Add(new PropertyCommand("ConcreteQuality", true, false));
			PropertyCommands.Add(new PropertyCommand("SteelQuality", true, false));
			PropertyCommands.Add(new PropertyCommand("BarDiameter", true, false));
			PropertyCommands.Add(new PropertyCommand("ContinuousCalculation", true, false));
			PropertyCommands.Add(new PropertyCommand("LengthFactor", true, false));
			PropertyCommands.Add(new PropertyCommand("EqualCCCoverage", true, false));
			PropertyCommands.Add(new PropertyCommand("ConcreteCoverageOverall", true, false));
			PropertyCommands.Add(new PropertyCommand("ConcreteCoverageStart", true, false));
			PropertyCommands.Add(new PropertyCommand("ConcreteCoverageEnd", true, false));
			PropertyCommands.Add(new PropertyCommand("ConcreteCoverageAlong", true, false));
			PropertyCommands.Add(new PropertyCommand("PlacementObjectFactor", true, false));
			PropertyCommands.Add(new PropertyCommand("PlacementPosFactor", true, false));
			PropertyCommands.Add(new PropertyCommand("PlacementNumber", true, false));
			PropertyCommands.Add(new PropertyCommand("PlacementDistance", true, false));			
			PropertyCommands.Add(new PropertyCommand("NumberOrDistance", true, false));
			PropertyCommands.Add(new PropertyCommand("PlacementReinfExtent", true, false));
			PropertyCommands.Add(new PropertyCommand("MarginOffsetDistribution", true, false));
			PropertyCommands.Add(new PropertyCommand("MarginOffsetStartValue", true, false));
			PropertyCommands.Add(new PropertyCommand("MarginOffsetEndValue", true, false));

			// readonly
			PropertyCommands["ContinuousCalculation"].ReadOnly = true;
			PropertyCommands["NumberOrDistance" ].ReadOnly = true;
			PropertyCommands["PlacementReinfExtent"].ReadOnly = true;

			// combo
			DataForComboDynamic comboData = new DataForComboDynamic();

			// The second argument of each item is the same localized text used as a key in
			// m_MarginOptionTable, so a choice made in the combo can be looked up as a code.
			comboData.AddItemToStringList("StartZero",  NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_STARTZERO"));
            comboData.AddItemToStringList("StartValue", NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_STARTVALUE"));
            comboData.AddItemToStringList("Center",     NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_CENTER"));
            comboData.AddItemToStringList("EndValue",   NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_ENDVALUE"));
            comboData.AddItemToStringList("EndZero",    NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_ENDZERO"));
            
            
			// images
			comboData.AddItemToImageList(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_STARTZERO"),(object)GrResourcesType.GR_IMAGE_ANALYSIS_PIXEL7_RES);
			// The image list is keyed by the localized texts as well, pairing each option with its
			// picture.
			comboData.AddItemToImageList(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_STARTVALUE"),(object)GrResourcesType.GR_IMAGE_ANALYSIS_PIXEL8_RES);
			comboData.AddItemToImageList(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_CENTER"),(object)GrResourcesType.GR_IMAGE_ANALYSIS_PIXEL9_RES);
			comboData.AddItemToImageList(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_ENDVALUE"),(object)GrResourcesType.GR_IMAGE_ANALYSIS_PIXEL10_RES);
			comboData.AddItemToImageList(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_ENDZERO"),(object)GrResourcesType.GR_IMAGE_ANALYSIS_PIXEL11_RES);
 
			// Attaches the combo data to the MarginOffsetDistribution property by name.
			AddItemToComboDynamicHT("MarginOffsetDistribution",comboData);
		}

		/// <summary>
		/// LengthFactor is shown only for continuous calculation. Either the overall cover or the
		/// three separate covers are shown, never both.
		/// </summary>
		private void SetVisibility()
		{
			// continuous calculation
			if (m_ContinuousCalculation == true)
			{
				PropertyCommands["LengthFactor"].Visible = true;
			}
			else{
				PropertyCommands["LengthFactor"].Visible = false;
			}

			// different concrete coverages
			if (m_EqualCCCoverage == true)
			{
				PropertyCommands["ConcreteCoverageOverall"].Visible = true;
				PropertyCommands["ConcreteCoverageStart"].Visible = false;
				PropertyCommands["ConcreteCoverageEnd"].Visible = false;
				PropertyCommands["ConcreteCoverageAlong"].Visible = false;
			}
			else
			{
				PropertyCommands["ConcreteCoverageOverall"].Visible = false;
				PropertyCommands["ConcreteCoverageStart"].Visible = true;
				PropertyCommands["ConcreteCoverageEnd"].Visible = true;
				PropertyCommands["ConcreteCoverageAlong"].Visible = true;
			}

			// Recalculates after every visibility change, so that equal covers are copied at once.
			UpdateDependencies();
		}

		/// <summary>
		/// Derives all dependent values. The free length is the contour minus start cover, end
		/// cover and one diameter. In distance mode it gives the count and margin offsets; in count
		/// mode it gives the spacing. Example: contour 1000, covers 30 and 30, diameter 10 give a
		/// free length of 930. A spacing of 200 gives 5 bars. The extent at the end is d²·π/4 /
		/// spacing · 10, so diameter 10 with spacing 200 gives about 3.93.
		/// </summary>
		private void UpdateDependencies()
		{
			// different concrete coverages
			if(m_EqualCCCoverage == true)
			{
				// With equal covers, the three separate covers always mirror the overall cover.
				m_ConcreteCoverageStart = m_ConcreteCoverageOverall;
				m_ConcreteCoverageEnd = m_ConcreteCoverageOverall;
				m_ConcreteCoverageAlong = m_ConcreteCoverageOverall;
			}

			// placement
			if (m_ContourLength > 0)
			{
				// margin offset
				double mo = GetMarginOffset();

				// area without boundaries
				double noboundaries = m_ContourLength -
									  m_ConcreteCoverageStart -
									  m_ConcreteCoverageEnd -
									  m_BarDiameter;

				// calculated from distance
				if (m_NumberOrDistance == 0)
				{
					// Truncation plus one: 930 / 200 = 4.65, which gives 4 gaps and 5 bars. The
					// remainder of 130 is the margin offset mo.
					m_PlacementNumber = (int)(noboundaries / m_PlacementDistance) + 1;

					// Margin offsets are editable only in distance mode with a known length.
					PropertyCommands["MarginOffsetDistribution"].ReadOnly = false;
					PropertyCommands["MarginOffsetStartValue"].ReadOnly = false;
					PropertyCommands["MarginOffsetEndValue"].ReadOnly = false;

					// validation commands
					ValidationCommand("PlacementDistance").MaxValue = noboundaries;
					// An offset may not exceed the remainder left after the whole spacings.
					ValidationCommand("MarginOffsetStartValue").MaxValue = mo;
					ValidationCommand("MarginOffsetEndValue").MaxValue = mo;

					// set values
					switch (((int)m_MarginOptionTable[m_MarginOffsetDistribution]))
					{
						// The codes come from m_MarginOptionTable. With mo = 130: code 0 gives
						// start 0 and end 130, code 1 gives 65 and 65, code 2 gives start 130 and
						// end 0.
						case 0:
							m_MarginOffsetStartValue = 0.0;
							m_MarginOffsetEndValue = mo;
							break;
						case 1:
							m_MarginOffsetStartValue = mo/2.0;
							m_MarginOffsetEndValue = mo/2.0;
							break;
						case 2: 
							m_MarginOffsetStartValue = mo;
							m_MarginOffsetEndValue = 0.0;
							break;
						// Codes 3 and 4 keep the offset the user entered and give the other side
						// the rest of mo.
						case 3:
							m_MarginOffsetEndValue = mo - m_MarginOffsetStartValue;
							break;
						case 4:
							m_MarginOffsetStartValue = mo - m_MarginOffsetEndValue;
							break;
					}
				}
				// calculated from number
				else
				{
					// Bars laid by count: the free length is split into count - 1 equal gaps.
					// Example: free length 930 with 5 bars gives spacing 232.5. A count of 1
					// has no gap, so the previous spacing is kept.
					if (m_PlacementNumber > 1)
						m_PlacementDistance = noboundaries / (m_PlacementNumber - 1);
					// In count mode the bars fill the free length exactly, so there is no
					// remainder. The distribution is reset to the code 0 entry and both offsets
					// become zero.
					MarginOffsetDistributionValue = 0;
					m_MarginOffsetStartValue = 0.0;
					m_MarginOffsetEndValue = 0.0;

					PropertyCommands["MarginOffsetDistribution"].ReadOnly = true;
					PropertyCommands["MarginOffsetStartValue"].ReadOnly = true;
					PropertyCommands["MarginOffsetEndValue"].ReadOnly = true;

				}

				// validation arguments
				ValidationCommand("ConcreteCoverageStart").MaxValue = m_ContourLength - m_ConcreteCoverageEnd;
				// Each cover is limited so that start plus end cannot exceed the contour. For
				// example, contour 1000 with an end cover of 30 allows a start cover of up to 970.
				ValidationCommand("ConcreteCoverageEnd").MaxValue = m_ContourLength - m_ConcreteCoverageStart;
			}
			// no calculation possible
			else
			{
				// Without a length there is no remainder to distribute, so both offsets are zeroed
				// and locked.
				m_MarginOffsetStartValue = 0.0;
				m_MarginOffsetEndValue = 0.0;

				PropertyCommands["MarginOffsetStartValue"].ReadOnly = true;
				PropertyCommands["MarginOffsetEndValue"].ReadOnly = true;

								
				// The distribution stays selectable in distance mode, but is reset to code 0 and
				// locked in count mode.
				if (NumberOrDistance == 0) // distance
				{
					PropertyCommands["MarginOffsetDistribution"].ReadOnly = false;
				}
				else
				{
					PropertyCommands["MarginOffsetDistribution"].ReadOnly = true;
					MarginOffsetDistributionValue = 0;
				}
			}

			// placement reinf extent
			m_PlacementReinfExtent = Math.Pow(m_BarDiameter ,2) * Math.PI/4/m_PlacementDistance * 10;

			// The spacing may not be smaller than one bar diameter. This replaces the lower limit
			// of 1 set in AddValidationCommands.
			ValidationCommand("PlacementDistance").MinValue = m_BarDiameter;


		}

		#region ***** Validationcommands and Comboxentries

		/// <summary>
		/// Fixed initial limits. UpdateDependencies later replaces the maximums of the spacing and
		/// the margin offsets and the minimum of the spacing whenever a length is known.
		/// </summary>
		private void AddValidationCommands()
		{
			PropertyValidationCommands.Add(new PropertyValidationCommand("StartPosition", 1, 9999));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("MarginOffsetStartValue",0,1000));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("MarginOffsetEndValue",0,1000));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageOverall",-1000,1000));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageStart",-1000,1000));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageEnd",-1000,1000));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageAlong",-1000,1000));
			PropertyValidationCommands.Add(new PropertyValidationCommand("PlacementNumber", 1, 1000));
			PropertyValidationCommands.Add(new ValidationCommand_Dimension("PlacementDistance",1,1000));
		}

		/// <summary>
		/// Maps each localized distribution text to its code. Hashtable.Add throws if two texts are
		/// identical.
		/// </summary>
		private Hashtable m_MarginOptionTable;
		private void InitMarginOptionTable()
		{
			m_MarginOptionTable = new Hashtable();

            // The codes are not in display order: StartValue is 3, Center 1, EndValue 4 and
            // EndZero 2, matching the switch in UpdateDependencies.
            m_MarginOptionTable.Add(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_STARTZERO"), 0);
            m_MarginOptionTable.Add(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_STARTVALUE"), 3);
            m_MarginOptionTable.Add(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_CENTER"), 1);
            m_MarginOptionTable.Add(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_ENDVALUE"), 4);
            m_MarginOptionTable.Add(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_ENDZERO"), 2);

            // Defaults to the entry with code 0.
            m_MarginOffsetDistribution = NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_STARTZERO");
		}

		#endregion

		#region ***** calculate placement values

		/// <summary>
		/// Set only through SetContourLength. Zero means no length is known.
		/// </summary>
		double m_ContourLength;

		/// <summary>
		/// Returns the part of the free length left over after the largest whole number of
		/// spacings. It returns 0 when no length is known.
		/// </summary>
		double GetMarginOffset() // Randverschiebung
		{
			if (m_ContourLength == 0)
				return 0;

			// Same free length as in UpdateDependencies: contour minus both covers and one
			// diameter.
			double lAbzug = m_ContourLength - m_ConcreteCoverageStart - m_ConcreteCoverageEnd - m_BarDiameter;

			// The cast truncates toward zero. A free length of 930 with spacing 200 gives n = 4.
			int n = (int) (lAbzug / m_PlacementDistance);

			// 930 - 4 * 200 = 130.
			double dliegt = lAbzug - n * m_PlacementDistance;
			
			return dliegt;
		}
		#endregion



		#region ***** private Methods
		/// <summary>
		/// Fetches a registered validation command by property name. The cast throws if the entry
		/// is not a PropertyValidationCommand.
		/// </summary>
		private PropertyValidationCommand ValidationCommand(string name)
		{
			IValidationCommand ivc = PropertyValidationCommands[name];
			return (PropertyValidationCommand)ivc;
		}

		/// <summary>
		/// Chooses one of four drawings from two switches: equal or separate covers, and spacing or
		/// count given. It then tells subscribers the new name.
		/// </summary>
		public void SetSvgFile()
		{
			// equal coverages
			if (EqualCCCoverage)
			{
				// distance
				if (NumberOrDistance == 0 )
				{
					m_SvgFile = "KB_Querschnitt_04";
				}
				// number
				else
				{
					m_SvgFile = "KB_Querschnitt_02";
				}
			}
			// different coverages
			else
			{
				// distance
				if (NumberOrDistance == 0 )
				{
					m_SvgFile = "KB_Querschnitt_03";
				}
				// number
				else
				{
					m_SvgFile = "KB_Querschnitt_01";
				}
			}
			// The second argument is always an empty string here.
			if (SvgFileChanged != null)
				SvgFileChanged(m_SvgFile, string.Empty);
		}

		#endregion
	}
}
