/*
 * Holds the input values for placing a spiral bar in a circular cross section and exposes them to
 * a property grid as ordered, converted and validated properties. Every setter stores its field.
 * Some setters also push material values into NemAll_DataResource or refresh dependent coverage
 * values. Each setter then raises NotificationEvent, passing true when geometry must be
 * recalculated. Check boxes show or hide their sub-properties through SetVisibility, which also
 * zeroes the values that are switched off. Grid selection changes are mapped through
 * m_SectionTable to a section, and SetSvgFile then picks one of six drawings and informs listeners
 * through SvgFileChanged and UpdateCheckBox.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Xml.Serialization;
using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.Converters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Window.Helper;
using Dormebex.Window.Methodes;
using Window;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Each grid property is also registered by its name string in PropertyCommands and
	/// m_SectionTable in AddPropertyCommands. Renaming a property therefore means renaming those
	/// string keys too, or the SetVisibility lookups and the section mapping miss it.
	/// </summary>
	[TypeConverter(typeof(Expandable_SpiralCrossSectionDataConverter))]
	[GlobalizedType(BaseName="NP_CircAreaPropStringTable")]
	public class NP_SpiralCrossSectionData : PG_BaseClass
	{
		#region member

		/// <summary>
		/// Raised at the end of every setter through SendNotification. The argument is false only
		/// for ConcreteQuality and SteelQuality and true for all other inputs.
		/// </summary>
		public event NotificationHandler NotificationEvent;

		/// <summary>
		/// Raised by SetSvgFile with the chosen drawing name and the SvgID of the selected
		/// property.
		/// </summary>
		public event ActiveSvgFileChanged_Delegate SvgFileChanged;

		/// <summary>
		/// Raised by SetSvgFile right after SvgFileChanged, and only when SvgFileChanged has a
		/// handler. It receives the drawing name and a table of check box states.
		/// </summary>
		public event UpdateCheckBoxState_Delegate UpdateCheckBox;

		public delegate void SetPropertyAttributesDelegate_CrossSection();

		/// <summary>
		/// Raised by Set_Attributes from the constructor, and only when a handler is attached.
		/// </summary>
		public event SetPropertyAttributesDelegate_CrossSection SetPropertyAttributes_CrossSection;

		/// <summary>
		/// Groups properties by the part of the spiral they belong to. m_SectionTable maps each
		/// property name to one of these values, and SetSvgFile turns General, StartSection or
		/// EndSection into a drawing. None marks properties whose selection keeps the current
		/// drawing, and Not_defined means that no section has been chosen yet.
		/// </summary>
		private enum PropertySection
		{
			None,
			General,
			StartSection,
			EndSection,
			Not_defined
		}

		/// <summary>
		/// Name of the drawing currently shown. It is set by SetSvgFile, and by SelectedItemChanged
		/// on the first selection if it is still empty.
		/// </summary>
		private string m_SvgFile;

		/// <summary>
		/// SvgID of the last selected DynamicPropertyDescriptor, passed on to SvgFileChanged.
		/// </summary>
		private string m_SvgIDValue;

		/// <summary>
		/// Maps property names to PropertySection values. It is filled once in AddPropertyCommands,
		/// where adding the same name twice would throw ArgumentException.
		/// </summary>
		private Hashtable m_SectionTable;

		/// <summary>
		/// Section of the last section-bearing selection. It starts as Not_defined, and
		/// SectionNameChange resets it to that value.
		/// </summary>
		private PropertySection m_CurrentSection;

		private int m_ConcreteQuality;

		private int m_SteelQuality;

		private double m_BarDiameter;

		/// <summary>
		/// When true, the single overall coverage replaces the start, end and along coverage (see
		/// UpdateDependencies).
		/// </summary>
		private bool m_EqualCCCoverage;

		private double m_ConcreteCoverageOverall;

		private double m_ConcreteCoverageStart;

		private double m_ConcreteCoverageEnd;

		private double m_ConcreteCoverageAlong;

		private int m_PlacementObjectFactor;

		private int m_PlacementPosFactor;

		private double m_GeneralPitch;

		/// <summary>
		/// Each check box flag below controls, in SetVisibility, whether its count or its length
		/// and pitch properties are visible. Clearing a flag also zeroes those values.
		/// </summary>
		private bool m_bLoopsAtStart;

		private int m_iNumberOfLoopsAtStart;

		private bool m_bSection_1;

		private double m_SectionLength_1;

		private double m_SectionPitch_1;

		private bool m_bSection_2;

		private double m_SectionLength_2;

		private double m_SectionPitch_2;

		private bool m_bSection_3;

		private double m_SectionLength_3;

		private double m_SectionPitch_3;

		private bool m_bSection_4;

		private double m_SectionLength_4;

		private double m_SectionPitch_4;

		private bool m_bLoopsAtEnd;

		private int m_iNumberOfLoopsAtEnd;
		#endregion

		#region members

		/// <summary>
		/// Hidden from the grid and excluded from XML serialization. Holds the SvgID that is passed
		/// to SvgFileChanged.
		/// </summary>
		[Browsable(false), XmlIgnore()]
		public string SvgIDValue
		{
			get
			{
				return this.m_SvgIDValue;
			}
			set
			{
				this.m_SvgIDValue = value;
			}
		}

		/// <summary>
		/// Hidden from the grid, but it has no XmlIgnore, so XML serialization still includes it.
		/// </summary>
		[Browsable(false)]
		public string ActiveSvgFile
		{
			get
			{
				return this.m_SvgFile;
			}
			set
			{
				this.m_SvgFile = value;
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_IngBauBetonGuete)),
			GlobalizedProperty(CategoryId="IDSR_MATERIAL_CTG", DisplayNameId="IDSR_MATERIAL_CONCRETEQUALITY", DescriptionId="IDSR_MATERIAL_CONCRETEQUALITY_DESC", CategoryOrder=1),
			PropertyOrder(0)
		]
		public int ConcreteQuality
		{
			get
			{
				return this.m_ConcreteQuality;
			}
			// ReadOnly is set for this property in AddPropertyCommands, so grid editing is
			// disabled, but code can still assign it. The quality is stored and pushed into
			// NemAll_DataResource. It is then converted to a strength through NemAll_ReinfNorm,
			// and that strength is stored as well, so quality and strength stay in step.
			set
			{
				this.m_ConcreteQuality = value;
                NemAll_DataResource.rrstwp_C_(0xc, Convert.ToDouble(this.m_ConcreteQuality));
				double concreteStrength = NemAll_ReinfNorm.ReinfNorm_GetConcreteStrength(this.m_ConcreteQuality, -1);
				NemAll_DataResource.setBetonguete(concreteStrength);
				// False: a quality change does not ask for a geometry recalculation.
				this.SendNotification(false);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_IngBauStahlGuete)),
			GlobalizedProperty(CategoryId="IDSR_MATERIAL_CTG", DisplayNameId="IDSR_MATERIAL_STEELQUALITY", DescriptionId="IDSR_MATERIAL_STEELQUALITY_DESC", CategoryOrder=1),
			PropertyOrder(1),
			XmlIgnore()
		]
		public int SteelQuality
		{
			get
			{
				return this.m_SteelQuality;
			}
			// Accepts only positive values: for zero or a negative value num stays 1, and the
			// setter returns without storing anything. A positive value is passed by reference to
			// set_akt_qsreihen, so it may come back changed, and a non-zero result rejects it too.
			// Example: value 0 leaves m_SteelQuality untouched and sends no notification.
			set
			{
				int num = 1;
				if (value > 0)
				{
					num = NemAll_DataResource.set_akt_qsreihen(ref value);
				}
				if (num != 0)
				{
					return;
				}
				this.m_SteelQuality = value;
                NemAll_DataResource.setaktuelleStahlguete(Convert.ToDouble(this.m_SteelQuality));
				// The current diameter is checked against the new steel through krstwb, which
				// takes num2 and num by reference. num is reused here as that call's status.
				double barDiameter = this.BarDiameter;
				double num2 = barDiameter;
				NemAll_Ingbau.krstwb(ref num2, ref num);
				// Only a changed diameter is written back: the returned value when the status is 0
				// and the value is positive, otherwise 10.0. Example: status 0 with 12.0 returned
				// for 14.0 sets 12.0, while status 1 sets 10.0. Assigning through BarDiameter also
				// runs its own UpdateDependencies and a notification with true.
				if (num2 != barDiameter)
				{
					this.BarDiameter = ((num == 0 && num2 > 0.0) ? num2 : 10.0);
				}
				// Sent after any diameter notification, so listeners may see a true notification
				// followed by a false one.
				this.SendNotification(false);
			}
		}

		[
			Browsable(true),
			GlobalizedProperty(CategoryId="IDSR_MATERIAL_CTG", DisplayNameId="IDSR_MATERIAL_DIAMETER", DescriptionId="IDSR_MATERIAL_DIAMETER_DESC", CategoryOrder=1),
			TypeConverter(typeof(Converter_Diameter)),
			PropertyOrder(2),
			PropertyDecPlaces(DecimalPlaces=0),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="DU", SvgEditable=true), 
		]
		public double BarDiameter
		{
			get
			{
				return this.m_BarDiameter;
			}
			// A diameter change counts as geometric, so the notification asks for a recalculation.
			set
			{
				this.m_BarDiameter = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_CheckBox)),
			Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
			GlobalizedProperty(CategoryId="IDSR_REGION_CTG", DisplayNameId="IDSR_REGION_EQUAL_CCCOVERAGE", DescriptionId="IDSR_REGION_EQUAL_CCCOVERAGE_DESC", CategoryOrder=2),
			PropertyOrder(3)
		]
		public bool EqualCCCoverage
		{
			get
			{
				return this.m_EqualCCCoverage;
			}
			// Switching the mode changes which coverage properties are visible. When equal
			// coverage is switched on, SetVisibility also copies the overall coverage into the
			// other three.
			set
			{
				this.m_EqualCCCoverage = value;
				this.SetVisibility();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(BetondeckungConverter)),
			GlobalizedProperty(CategoryId="IDSR_REGION_CTG", DisplayNameId="IDSR_REGION_CCCOVERAGE_OVERALL", DescriptionId="IDSR_REGION_CCCOVERAGE_OVERALL_DESC", CategoryOrder=2),
			PropertyOrder(4),
			PropertyDecPlaces(DecimalPlaces=3),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BD", SvgEditable=true)
		]
		public double ConcreteCoverageOverall
		{
			get
			{
				return this.m_ConcreteCoverageOverall;
			}
			// In equal-coverage mode, UpdateDependencies copies the new value into the start, end
			// and along coverage before listeners are told.
			set
			{
				this.m_ConcreteCoverageOverall = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}
		[
			Browsable(true),
			TypeConverter(typeof(BetondeckungConverter)),
			GlobalizedProperty(CategoryId="IDSR_REGION_CTG", DisplayNameId="IDSR_REGION_CCCOVERAGE_START", DescriptionId="IDSR_REGION_CCCOVERAGE_START_DESC", CategoryOrder=2),
			PropertyOrder(5),
			PropertyDecPlaces(DecimalPlaces=3),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BDA", SvgEditable=true)
		]
		public double ConcreteCoverageStart
		{
			get
			{
				return this.m_ConcreteCoverageStart;
			}
			// With equal coverage on, UpdateDependencies overwrites this value with the overall
			// coverage right after it is stored. An assignment therefore lasts only in
			// separate-coverage mode.
			set
			{
				this.m_ConcreteCoverageStart = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(BetondeckungConverter)),
			GlobalizedProperty(CategoryId="IDSR_REGION_CTG", DisplayNameId="IDSR_REGION_CCCOVERAGE_END", DescriptionId="IDSR_REGION_CCCOVERAGE_END_DESC", CategoryOrder=2),
			PropertyOrder(6),
			PropertyDecPlaces(DecimalPlaces=3),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BDE", SvgEditable=true)
		]
		public double ConcreteCoverageEnd
		{
			get
			{
				return this.m_ConcreteCoverageEnd;
			}
			set
			{
				this.m_ConcreteCoverageEnd = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(BetondeckungConverter)),
			GlobalizedProperty(CategoryId="IDSR_REGION_CTG", DisplayNameId="IDSR_REGION_CCCOVERAGE_ALONG", DescriptionId="IDSR_REGION_CCCOVERAGE_ALONG_DESC", CategoryOrder=2),
			PropertyOrder(7),
			PropertyDecPlaces(DecimalPlaces=3),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BDV", SvgEditable=true)
		]
		public double ConcreteCoverageAlong
		{
			get
			{
				return this.m_ConcreteCoverageAlong;
			}
			// This setter does not call UpdateDependencies. In equal-coverage mode the assigned
			// value therefore stays until SetVisibility or another setter that calls
			// UpdateDependencies copies the overall coverage over it.
			set
			{
				this.m_ConcreteCoverageAlong = value;
				this.SendNotification(true);
			}
		}

		/// <summary>
		/// PropertyMinMaxInteger declares a range of 1 to 10 in steps of 1. The setter itself does
		/// not check that range.
		/// </summary>
		[
			Browsable(true),
			TypeConverter(typeof(Converter_FreeMinMaxInteger)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_PLACEMENT_OBJECTFACTOR", DescriptionId="IDSR_PLACEMENT_OBJECTFACTOR_DESC", CategoryOrder=3),
			PropertyOrder(8),
			PropertyMinMaxInteger(MinIntValueAtt=1, MaxIntValueAtt=10, StepIntValueAtt=1)
		]
		public int PlacementObjectFactor
		{
			get
			{
				return this.m_PlacementObjectFactor;
			}
			set
			{
				this.m_PlacementObjectFactor = value;
				this.SendNotification(true);
			}
		}
		/// <summary>
		/// Registered but hidden in AddPropertyCommands, so it is set only from code. It declares
		/// the same 1 to 10 range as PlacementObjectFactor.
		/// </summary>
		[
			Browsable(true),
			TypeConverter(typeof(Converter_MinMaxInteger)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_PLACEMENT_POSFACTOR", DescriptionId="IDSR_PLACEMENT_POSFACTOR_DESC", CategoryOrder=3),
			PropertyOrder(9),
			PropertyMinMaxInteger(MinIntValueAtt=1, MaxIntValueAtt=10, StepIntValueAtt=1),
		]
		public int PlacementPosFactor
		{
			get
			{
				return this.m_PlacementPosFactor;
			}
			set
			{
				this.m_PlacementPosFactor = value;
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_GENERAL_PITCH", DescriptionId="IDSR_GENERAL_PITCH_DESC", CategoryOrder=3),
			PropertyOrder(10),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_ABSTM", SvgEditable=true)
		]
		public double GeneralPitch
		{
			get
			{
				return this.m_GeneralPitch;
			}
			set
			{
				this.m_GeneralPitch = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_CheckBox)),
			Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_START_LOOPS", DescriptionId="IDSR_START_LOOPS_DESC", CategoryOrder=3),
			PropertyOrder(11),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="RingAnf", SvgEditable=true),
			PropertyCheckBox(SvgFileID="Active_Grafic", CheckBoxID="RingAnf")
		]
		public bool LoopsAtStart
		{
			get
			{
				return this.m_bLoopsAtStart;
			}
			// Turning the start loops off hides NumberOfLoopsAtStart, and SetVisibility resets it
			// to 0.
			set
			{
				this.m_bLoopsAtStart = value;
				this.SetVisibility();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_FreeMinMaxInteger)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_NUMBER_OF_START_LOOPS", DescriptionId="IDSR_NUMBER_OF_START_LOOPS_DESC", CategoryOrder=3),
			PropertyOrder(12),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="RINGANZA", SvgEditable=true),
			PropertyMinMaxInteger(MinIntValueAtt=1, MaxIntValueAtt=10, StepIntValueAtt=1)
		]
		public int NumberOfLoopsAtStart
		{
			get
			{
				return this.m_iNumberOfLoopsAtStart;
			}
			// Holds 0 whenever LoopsAtStart is off, because SetVisibility resets it.
			set
			{
				this.m_iNumberOfLoopsAtStart = value;
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_CheckBox)),
			Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_1_EXISTS", DescriptionId="IDSR_SECTION_1_EXISTS_DESC", CategoryOrder=3),
			PropertyOrder(13),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_BER1", SvgEditable=true),
			PropertyCheckBox(SvgFileID="Active_Grafic", CheckBoxID="Bue1")
		]
		public bool Section_1
		{
			get
			{
				return this.m_bSection_1;
			}
			// Clearing this flag hides SectionLength_1 and SectionPitch_1, and SetVisibility sets
			// both to 0.0. The same holds for sections 2 to 4 below.
			set
			{
				this.m_bSection_1 = value;
				this.SetVisibility();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_1_LENGTH", DescriptionId="IDSR_SECTION_1_LENGTH_DESC", CategoryOrder=3),
			PropertyOrder(14),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_LAE1", SvgEditable=true)
		]
		public double SectionLength_1
		{
			get
			{
				return this.m_SectionLength_1;
			}
			// Length and pitch setters call UpdateDependencies, which only touches coverage
			// values, and then notify with a request for geometry recalculation.
			set
			{
				this.m_SectionLength_1 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_1_PITCH", DescriptionId="IDSR_SECTION_1_PITCH_DESC", CategoryOrder=3),
			PropertyOrder(15),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_ABST1", SvgEditable=true)
		]
		public double SectionPitch_1
		{
			get
			{
				return this.m_SectionPitch_1;
			}
			set
			{
				this.m_SectionPitch_1 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_CheckBox)),
			Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_2_EXISTS", DescriptionId="IDSR_SECTION_2_EXISTS_DESC", CategoryOrder=3),
			PropertyOrder(16),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_BER2", SvgEditable=true),
			PropertyCheckBox(SvgFileID="Active_Grafic", CheckBoxID="Bue2")
		]
		public bool Section_2
		{
			get
			{
				return this.m_bSection_2;
			}
			// m_SectionTable maps sections 1 and 2 to StartSection and sections 3 and 4 to
			// EndSection, which decides the drawing shown when they are selected.
			set
			{
				this.m_bSection_2 = value;
				this.SetVisibility();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_2_LENGTH", DescriptionId="IDSR_SECTION_2_LENGTH_DESC", CategoryOrder=3),
			PropertyOrder(17),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_LAE2", SvgEditable=true)
		]
		public double SectionLength_2
		{
			get
			{
				return this.m_SectionLength_2;
			}
			set
			{
				this.m_SectionLength_2 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_2_PITCH", DescriptionId="IDSR_SECTION_2_PITCH_DESC", CategoryOrder=3),
			PropertyOrder(18),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_ABST2", SvgEditable=true)
		]
		public double SectionPitch_2
		{
			get
			{
				return this.m_SectionPitch_2;
			}
			set
			{
				this.m_SectionPitch_2 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_CheckBox)),
			Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_3_EXISTS", DescriptionId="IDSR_SECTION_3_EXISTS_DESC", CategoryOrder=3),
			PropertyOrder(19),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_BER3", SvgEditable=true),
			PropertyCheckBox(SvgFileID="Active_Grafic", CheckBoxID="Bue3")
		]
		public bool Section_3
		{
			get
			{
				return this.m_bSection_3;
			}
			set
			{
				this.m_bSection_3 = value;
				this.SetVisibility();
				this.SendNotification(true);
			}
		}
		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_3_LENGTH", DescriptionId="IDSR_SECTION_3_LENGTH_DESC", CategoryOrder=3),
			PropertyOrder(20),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_LAE3", SvgEditable=true)
		]
		public double SectionLength_3
		{
			get
			{
				return this.m_SectionLength_3;
			}
			set
			{
				this.m_SectionLength_3 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_3_PITCH", DescriptionId="IDSR_SECTION_3_PITCH_DESC", CategoryOrder=3),
			PropertyOrder(21),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_ABST3", SvgEditable=true)
		]
		public double SectionPitch_3
		{
			get
			{
				return this.m_SectionPitch_3;
			}
			set
			{
				this.m_SectionPitch_3 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_CheckBox)),
			Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_4_EXISTS", DescriptionId="IDSR_SECTION_4_EXISTS_DESC", CategoryOrder=3),
			PropertyOrder(22),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_BER4", SvgEditable=true),
			PropertyCheckBox(SvgFileID="Active_Grafic", CheckBoxID="Bue4")
		]
		public bool Section_4
		{
			get
			{
				return this.m_bSection_4;
			}
			set
			{
				this.m_bSection_4 = value;
				this.SetVisibility();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_4_LENGTH", DescriptionId="IDSR_SECTION_4_LENGTH_DESC", CategoryOrder=3),
			PropertyOrder(23),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_LAE4", SvgEditable=true)
		]
		public double SectionLength_4
		{
			get
			{
				return this.m_SectionLength_4;
			}
			set
			{
				this.m_SectionLength_4 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_Dimension)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_SECTION_4_PITCH", DescriptionId="IDSR_SECTION_4_PITCH_DESC", CategoryOrder=3),
			PropertyOrder(24),
			PropertyDecPlaces(DecimalPlaces=2),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="BUE_ABST4", SvgEditable=true)
		]
		public double SectionPitch_4
		{
			get
			{
				return this.m_SectionPitch_4;
			}
			set
			{
				this.m_SectionPitch_4 = value;
				this.UpdateDependencies();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_CheckBox)),
			Editor(typeof(Editor_CheckBox), typeof(UITypeEditor)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_END_LOOPS", DescriptionId="IDSR_END_LOOPS_DESC", CategoryOrder=3),
			PropertyOrder(25),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="RingEnd", SvgEditable=true),
			PropertyCheckBox(SvgFileID="Active_Grafic", CheckBoxID="RingEnd")
		]
		public bool LoopsAtEnd
		{
			get
			{
				return this.m_bLoopsAtEnd;
			}
			// Clearing this flag makes SetVisibility hide NumberOfLoopsAtEnd and zero it.
			set
			{
				this.m_bLoopsAtEnd = value;
				this.SetVisibility();
				this.SendNotification(true);
			}
		}

		[
			Browsable(true),
			TypeConverter(typeof(Converter_FreeMinMaxInteger)),
			GlobalizedProperty(CategoryId="IDSR_PLACEMENT_CTG", DisplayNameId="IDSR_NUMBER_OF_END_LOOPS", DescriptionId="IDSR_NUMBER_OF_END_LOOPS_DESC", CategoryOrder=3),
			PropertyOrder(26),
			PropertySvg(ActiveSvgFile="Active_Grafic", SvgId="RINGANZE", SvgEditable=true),
			PropertyMinMaxInteger(MinIntValueAtt=1, MaxIntValueAtt=10, StepIntValueAtt=1)
		]
		public int NumberOfLoopsAtEnd
		{
			get
			{
				return this.m_iNumberOfLoopsAtEnd;
			}
			set
			{
				this.m_iNumberOfLoopsAtEnd = value;
				this.SendNotification(true);
			}
		}
		#endregion

		#region constructor

		/// <summary>
		/// Order matters here: m_SectionTable must exist before AddPropertyCommands fills it. Every
		/// PropertyCommands entry must also be registered before SetVisibility looks entries up by
		/// name.
		/// </summary>
		public NP_SpiralCrossSectionData()
		{
			this.m_SvgIDValue = string.Empty;
			this.m_SectionTable = new Hashtable();
			this.m_CurrentSection = PropertySection.Not_defined;
            // The initial material values are read from NemAll_DataResource, so a new object
            // starts with whatever values are current there.
            this.m_ConcreteQuality = Convert.ToInt32(NemAll_DataResource.rrstwg_C_(0xc));
            this.m_SteelQuality = Convert.ToInt32(NemAll_DataResource.getaktuelleStahlguete());
            this.m_BarDiameter = NemAll_DataResource.rrstwg_C_(40);
			this.m_EqualCCCoverage = true;
			// The drawing for equal cover, shown at once when the spiral is picked, before any selection.
			this.m_SvgFile = "WB_Querschnitt_06";
			// Because equal coverage starts on, SetVisibility at the end copies the overall 100
			// into the start, end and along fields, replacing their 30.
			this.m_ConcreteCoverageOverall = 100.0;
			this.m_ConcreteCoverageStart = 30.0;
			this.m_ConcreteCoverageEnd = 30.0;
			this.m_ConcreteCoverageAlong = 30.0;
			this.m_PlacementObjectFactor = 1;
			this.m_PlacementPosFactor = 1;
			this.m_GeneralPitch = 200.0;
			// All loop and section options start off, with their counts, lengths and pitches at
			// zero.
			this.m_bLoopsAtStart = false;
			this.m_iNumberOfLoopsAtStart = 0;
			this.m_bSection_1 = false;
			this.m_SectionLength_1 = 0.0;
			this.m_SectionPitch_1 = 0.0;
			this.m_bSection_1 = false;
			this.m_SectionLength_1 = 0.0;
			this.m_SectionPitch_1 = 0.0;
			this.m_bSection_1 = false;
			this.m_SectionLength_1 = 0.0;
			this.m_SectionPitch_1 = 0.0;
			this.m_bSection_1 = false;
			this.m_SectionLength_1 = 0.0;
			this.m_SectionPitch_1 = 0.0;
			this.m_bLoopsAtEnd = false;
			this.m_iNumberOfLoopsAtEnd = 0;
			this.AddPropertyCommands();
			this.AddValidationCommands();
			this.Set_Attributes();
			// With the default flags, this hides the start, end and along coverage, both loop
			// counts, and every section length and pitch.
			this.SetVisibility();
		}

		#endregion

		#region overrides

		/// <summary>
		/// Keeps the drawing in step with the grid selection. When there was no previous selection,
		/// the section of the new property decides. Afterwards, the sections of the old and new
		/// properties are compared, and only a change to a real section picks a new drawing.
		/// </summary>
		public override void SelectedItemChanged(object sender, SelectedGridItemChangedEventArgs e)
		{
			bool flag;
			PropertySection section;
			// First selection. A drawing is shown unless the lookup below fails. An empty file
			// name first falls back to the default for the current coverage mode.
			if (e.OldSelection == null)
			{
				flag = true;
				if (this.m_SvgFile == null || this.m_SvgFile == string.Empty)
				{
					if (m_EqualCCCoverage)
					{
						this.m_SvgFile = "WB_Querschnitt_06";
					}
					else
					{
						this.m_SvgFile = "WB_Querschnitt_05";
					}
				}
				if (e.NewSelection != null)
				{
					try
					{
						// A name missing from m_SectionTable yields null, and unboxing null into
						// PropertySection throws. A selection without a descriptor also throws
						// here. The catch then returns without changing the drawing.
						section = (PropertySection)this.m_SectionTable[e.NewSelection.PropertyDescriptor.Name];
						// Staying in the same section, or selecting a None property, keeps the
						// drawing.
						if (this.m_CurrentSection == section || section == PropertySection.None)
						{
							flag = false;
						}
						// The first None selection, while the section is still Not_defined, does
						// show a drawing. Example: selecting ConcreteQuality first sets
						// m_CurrentSection to None. SetSvgFile has no case for None, so it keeps
						// WB_Querschnitt_06 or _05 and raises the events.
						if (section == PropertySection.None && this.m_CurrentSection == PropertySection.Not_defined)
						{
							flag = true;
						}
						this.m_CurrentSection = section;
						if (e.NewSelection.PropertyDescriptor != null && e.NewSelection.PropertyDescriptor is DynamicPropertyDescriptor)
						{
							this.m_SvgIDValue = ((DynamicPropertyDescriptor)e.NewSelection.PropertyDescriptor).SvgID;
						}
					}
					catch
					{
						return;
					}
				}
				// The base handler is not called on this first-selection path.
				if (flag)
				{
					this.SetSvgFile(this.m_SvgIDValue);
				}
				return;
			}
			// Both names are looked up in m_SectionTable. A new selection without an entry (or a
			// category header) is ignored; an old one without an entry counts as Not_defined.
			object oldEntry = (e.OldSelection.PropertyDescriptor != null) ? this.m_SectionTable[e.OldSelection.PropertyDescriptor.Name] : null;
			object newEntry = (e.NewSelection != null && e.NewSelection.PropertyDescriptor != null) ? this.m_SectionTable[e.NewSelection.PropertyDescriptor.Name] : null;
			if (newEntry == null)
			{
				return;
			}
			PropertySection section2 = (oldEntry != null) ? (PropertySection)oldEntry : PropertySection.Not_defined;
			PropertySection section3 = (PropertySection)newEntry;
			// Selecting a None property leaves m_CurrentSection and the drawing as they are.
			if (section3 == PropertySection.None)
			{
				return;
			}
			// The comparison is with the section of the previously selected property, not with
			// m_CurrentSection. Example: moving from SectionLength_1 (StartSection) to
			// SectionPitch_4 (EndSection) picks WB_Querschnitt_02 with equal coverage, or
			// WB_Querschnitt_01 without.
			if (section3 == section2)
			{
				return;
			}
			this.m_CurrentSection = section3;
			if (e.NewSelection.PropertyDescriptor != null && e.NewSelection.PropertyDescriptor is DynamicPropertyDescriptor)
			{
				this.m_SvgIDValue = ((DynamicPropertyDescriptor)e.NewSelection.PropertyDescriptor).SvgID;
			}
			this.SetSvgFile(this.m_SvgIDValue);
			// The base handler runs only after a drawing switch, because the early returns above
			// skip it.
			base.SelectedItemChanged(sender, e);
		}
		#endregion

		#region functions

		/// <summary>
		/// Raises SetPropertyAttributes_CrossSection only when a handler is attached.
		/// </summary>
		private void Set_Attributes()
		{
			if (this.SetPropertyAttributes_CrossSection != null)
			{
				this.SetPropertyAttributes_CrossSection();
			}
		}

		/// <summary>
		/// Called at the end of every setter. It raises NotificationEvent only when a handler is
		/// attached.
		/// </summary>
		private void SendNotification(bool RecalcGeo)
		{
			if (this.NotificationEvent != null)
			{
				this.NotificationEvent(RecalcGeo);
			}
		}

		/// <summary>
		/// Registers each grid property in PropertyCommands and records its section in
		/// m_SectionTable. ConcreteQuality, SteelQuality, the two placement factors and TotalLength
		/// map to None. Start coverage, section 1, section 2 and the start loops map to
		/// StartSection. End coverage, section 3, section 4 and the end loops map to EndSection.
		/// The remaining properties map to General.
		/// </summary>
		private void AddPropertyCommands()
		{
			this.PropertyCommands.Add(new PropertyCommand("ConcreteQuality", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SteelQuality", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BarDiameter", true, false));
			this.m_SectionTable.Add("ConcreteQuality", PropertySection.None);
			this.m_SectionTable.Add("SteelQuality", PropertySection.None);
			this.m_SectionTable.Add("BarDiameter", PropertySection.General);
			this.PropertyCommands.Add(new PropertyCommand("EqualCCCoverage", true, false));
			this.PropertyCommands.Add(new PropertyCommand("ConcreteCoverageOverall", true, false));
			this.PropertyCommands.Add(new PropertyCommand("ConcreteCoverageStart", true, false));
			this.PropertyCommands.Add(new PropertyCommand("ConcreteCoverageEnd", true, false));
			this.PropertyCommands.Add(new PropertyCommand("ConcreteCoverageAlong", true, false));
			this.m_SectionTable.Add("EqualCCCoverage", PropertySection.General);
			this.m_SectionTable.Add("ConcreteCoverageOverall", PropertySection.General);
			this.m_SectionTable.Add("ConcreteCoverageStart", PropertySection.StartSection);
			this.m_SectionTable.Add("ConcreteCoverageEnd", PropertySection.EndSection);
			this.m_SectionTable.Add("ConcreteCoverageAlong", PropertySection.General);
			this.PropertyCommands.Add(new PropertyCommand("PlacementObjectFactor", true, false));
			this.PropertyCommands.Add(new PropertyCommand("PlacementPosFactor", true, false));
			this.PropertyCommands.Add(new PropertyCommand("TotalLength", true, false));
			this.m_SectionTable.Add("PlacementObjectFactor", PropertySection.None);
			this.m_SectionTable.Add("PlacementPosFactor", PropertySection.None);
			this.m_SectionTable.Add("TotalLength", PropertySection.None);
			this.PropertyCommands.Add(new PropertyCommand("GeneralPitch", true, false));
			this.PropertyCommands.Add(new PropertyCommand("LoopsAtStart", true, false));
			this.PropertyCommands.Add(new PropertyCommand("NumberOfLoopsAtStart", true, false));
			this.m_SectionTable.Add("GeneralPitch", PropertySection.General);
			this.m_SectionTable.Add("LoopsAtStart", PropertySection.StartSection);
			this.m_SectionTable.Add("NumberOfLoopsAtStart", PropertySection.StartSection);
			this.PropertyCommands.Add(new PropertyCommand("Section_1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionLength_1", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionPitch_1", true, false));
			this.m_SectionTable.Add("Section_1", PropertySection.StartSection);
			this.m_SectionTable.Add("SectionLength_1", PropertySection.StartSection);
			this.m_SectionTable.Add("SectionPitch_1", PropertySection.StartSection);
			this.PropertyCommands.Add(new PropertyCommand("Section_2", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionLength_2", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionPitch_2", true, false));
			this.m_SectionTable.Add("Section_2", PropertySection.StartSection);
			this.m_SectionTable.Add("SectionLength_2", PropertySection.StartSection);
			this.m_SectionTable.Add("SectionPitch_2", PropertySection.StartSection);
			this.PropertyCommands.Add(new PropertyCommand("Section_3", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionLength_3", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionPitch_3", true, false));
			this.m_SectionTable.Add("Section_3", PropertySection.EndSection);
			this.m_SectionTable.Add("SectionLength_3", PropertySection.EndSection);
			this.m_SectionTable.Add("SectionPitch_3", PropertySection.EndSection);
			this.PropertyCommands.Add(new PropertyCommand("Section_4", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionLength_4", true, false));
			this.PropertyCommands.Add(new PropertyCommand("SectionPitch_4", true, false));
			this.m_SectionTable.Add("Section_4", PropertySection.EndSection);
			this.m_SectionTable.Add("SectionLength_4", PropertySection.EndSection);
			this.m_SectionTable.Add("SectionPitch_4", PropertySection.EndSection);
			this.PropertyCommands.Add(new PropertyCommand("LoopsAtEnd", true, false));
			this.PropertyCommands.Add(new PropertyCommand("NumberOfLoopsAtEnd", true, false));
			this.m_SectionTable.Add("LoopsAtEnd", PropertySection.EndSection);
			this.m_SectionTable.Add("NumberOfLoopsAtEnd", PropertySection.EndSection);
			// SetVisibility never touches these two entries, so ConcreteQuality stays read-only
			// and PlacementPosFactor stays hidden.
			this.PropertyCommands["ConcreteQuality"].ReadOnly = true;
			this.PropertyCommands["PlacementPosFactor"].Visible = false;
		}

		/// <summary>
		/// Applies every check box to the visibility entries in PropertyCommands, and resets values
		/// that a cleared check box leaves without meaning. It writes the backing fields directly
		/// and raises no notification itself. The calling setter notifies afterwards.
		/// </summary>
		private void SetVisibility()
		{
			if (m_EqualCCCoverage)
			{
				this.PropertyCommands["ConcreteCoverageOverall"].Visible = true;
				this.PropertyCommands["ConcreteCoverageStart"].Visible = false;
				this.PropertyCommands["ConcreteCoverageEnd"].Visible = false;
				this.PropertyCommands["ConcreteCoverageAlong"].Visible = false;
				// Example: overall 100 and start 30 become start, end and along 100 when equal
				// coverage is switched on. Turning it off again keeps these copied values as the
				// starting point for separate editing.
				this.m_ConcreteCoverageStart = this.m_ConcreteCoverageOverall;
				this.m_ConcreteCoverageEnd = this.m_ConcreteCoverageOverall;
				this.m_ConcreteCoverageAlong = this.m_ConcreteCoverageOverall;
			}
			else
			{
				this.PropertyCommands["ConcreteCoverageOverall"].Visible = false;
				this.PropertyCommands["ConcreteCoverageStart"].Visible = true;
				this.PropertyCommands["ConcreteCoverageEnd"].Visible = true;
				this.PropertyCommands["ConcreteCoverageAlong"].Visible = true;
			}
			// A cleared flag forces its count, or its lengths and pitches, to zero, so hidden
			// values do not linger in the data.
			this.PropertyCommands["NumberOfLoopsAtStart"].Visible = this.m_bLoopsAtStart;
			if (!this.m_bLoopsAtStart)
			{
				this.m_iNumberOfLoopsAtStart = 0;
			}
			this.PropertyCommands["SectionLength_1"].Visible = this.m_bSection_1;
			this.PropertyCommands["SectionPitch_1"].Visible = this.m_bSection_1;
			if (!this.m_bSection_1)
			{
				this.m_SectionLength_1 = this.m_SectionPitch_1 = 0.0;
			}
			this.PropertyCommands["SectionLength_2"].Visible = this.m_bSection_2;
			this.PropertyCommands["SectionPitch_2"].Visible = this.m_bSection_2;
			if (!this.m_bSection_2)
			{
				this.m_SectionLength_2 = this.m_SectionPitch_2 = 0.0;
			}
			this.PropertyCommands["SectionLength_3"].Visible = this.m_bSection_3;
			this.PropertyCommands["SectionPitch_3"].Visible = this.m_bSection_3;
			if (!this.m_bSection_3)
			{
				this.m_SectionLength_3 = this.m_SectionPitch_3 = 0.0;
			}
			this.PropertyCommands["SectionLength_4"].Visible = this.m_bSection_4;
			this.PropertyCommands["SectionPitch_4"].Visible = this.m_bSection_4;
			if (!this.m_bSection_4)
			{
				this.m_SectionLength_4 = this.m_SectionPitch_4 = 0.0;
			}
			this.PropertyCommands["NumberOfLoopsAtEnd"].Visible = this.m_bLoopsAtEnd;
			if (!this.m_bLoopsAtEnd)
			{
				this.m_iNumberOfLoopsAtEnd = 0;
			}
			// Runs last, so the coverage copy follows the final mode.
			this.UpdateDependencies();
		}

		/// <summary>
		/// Only acts in equal-coverage mode, where it copies the overall coverage into the start,
		/// end and along coverage. In separate mode the three keep their own values. Example:
		/// overall 45 gives start, end and along 45.
		/// </summary>
		private void UpdateDependencies()
		{
			if (m_EqualCCCoverage)
			{
				this.m_ConcreteCoverageStart = this.m_ConcreteCoverageOverall;
				this.m_ConcreteCoverageEnd = this.m_ConcreteCoverageOverall;
				this.m_ConcreteCoverageAlong = this.m_ConcreteCoverageOverall;
			}
		}

		/// <summary>
		/// Registers range checks by property name: the four coverage entries accept -1000 to 1000,
		/// and the other entries accept 0 to 1000.
		/// </summary>
		private void AddValidationCommands()
		{
			base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("MarginOffsetStartValue", 0.0, 1000.0));
			base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("MarginOffsetEndValue", 0.0, 1000.0));
			base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageOverall", -1000.0, 1000.0));
			base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageStart", -1000.0, 1000.0));
			base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageEnd", -1000.0, 1000.0));
			base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("ConcreteCoverageAlong", -1000.0, 1000.0));
			base.PropertyValidationCommands.Add(new ValidationCommand_Dimension("PlacementDistance", 0.0, 1000.0));
		}

		/// <summary>
		/// Looks up a validation command by name and casts it to PropertyValidationCommand. The
		/// cast throws InvalidCastException if the registered command has another type.
		/// </summary>
		private PropertyValidationCommand ValidationCommand(string name)
		{
			IValidationCommand c = this.PropertyValidationCommands[name];
			return (PropertyValidationCommand)c;
		}

		/// <summary>
		/// Picks the drawing for the current section and coverage mode, then notifies listeners.
		/// Equal coverage uses WB_Querschnitt_06, _04 and _02 for General, StartSection and
		/// EndSection, and separate coverage uses _05, _03 and _01. None and Not_defined match no
		/// case and keep the current drawing.
		/// </summary>
		public void SetSvgFile(string SvgIdv)
		{
			Hashtable ht;
			if (m_EqualCCCoverage)
			{
				switch (this.m_CurrentSection)
				{
					case PropertySection.General:
						this.m_SvgFile = "WB_Querschnitt_06";
						break;
					case PropertySection.StartSection:
						this.m_SvgFile = "WB_Querschnitt_04";
						break;
					case PropertySection.EndSection:
						this.m_SvgFile = "WB_Querschnitt_02";
						break;
				}
			}
			else
			{
				switch (this.m_CurrentSection)
				{
					case PropertySection.General:
						this.m_SvgFile = "WB_Querschnitt_05";
						break;
					case PropertySection.StartSection:
						this.m_SvgFile = "WB_Querschnitt_03";
						break;
					case PropertySection.EndSection:
						this.m_SvgFile = "WB_Querschnitt_01";
						break;
				}
			}
			// Without a SvgFileChanged handler neither event is raised, even if UpdateCheckBox has
			// one.
			if (this.SvgFileChanged != null)
			{
				this.SvgFileChanged(this.m_SvgFile, SvgIdv);
				if (this.UpdateCheckBox != null)
				{
					// Each key pairs a check box's PropertySvg SvgId with its PropertyCheckBox
					// CheckBoxID, as declared on Section_1 to Section_4. Each value is that check
					// box's current flag.
					ht = new Hashtable();
					ht.Add(new DictionaryEntry("BUE_BER1", "Bue1"), this.m_bSection_1);
					ht.Add(new DictionaryEntry("BUE_BER2", "Bue2"), this.m_bSection_2);
					ht.Add(new DictionaryEntry("BUE_BER3", "Bue3"), this.m_bSection_3);
					ht.Add(new DictionaryEntry("BUE_BER4", "Bue4"), this.m_bSection_4);
					// Loop states are added only for the matching section: start loops for
					// StartSection, end loops for EndSection, and neither for General.
					if (this.m_CurrentSection == PropertySection.StartSection)
					{
						ht.Add(new DictionaryEntry("RingAnf", "RingAnf"), this.m_bLoopsAtStart);
					}
					else if (this.m_CurrentSection == PropertySection.EndSection)
					{
						ht.Add(new DictionaryEntry("RingEnd", "RingEnd"), this.m_bLoopsAtEnd);
					}
					this.UpdateCheckBox(this.m_SvgFile, ht);
				}
			}
		}

		/// <summary>
		/// Resets the section to Not_defined. The next first selection in SelectedItemChanged then
		/// shows a drawing, even for a None property or for the section that was active before.
		/// </summary>
		public void SectionNameChange()
		{
			this.m_CurrentSection = PropertySection.Not_defined;
		}
		#endregion
	}
}
