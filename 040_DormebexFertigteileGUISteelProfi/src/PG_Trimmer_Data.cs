/*
 * Backs a property grid for entering trimmer data around an opening. It holds one value per grid
 * row and decides which rows are shown. Both constructors zero every field, register one
 * PropertyCommand per property name, compute visibility and register range checks. The overloaded
 * constructor then maps the element type to a trimmer type and recomputes visibility.
 * Set_Visibility first hides every row and then shows the rows that belong to the current trimmer
 * type, so the setters whose values change the layout call it after storing. The AnchorageToBorder
 * setter adjusts only the two span-direction anchor-length rows, and any later Set_Visibility call
 * hides those two again.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Default;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Collection;
using Dormebex.FertigteileGUI.SteelProfileGUI;
using Dormebex.FertigteileGUI.Input_Einbauteil;
using Dormebex.Interfaces;

namespace Dormebex.FertigteileGUI.SteelProfileGUI

{
	#region -> Klasse PG_Trimmer_Data

	/// <summary>
	/// Implementaion der Klasse PG_Trimmer_Data (<see cref="DynamicTypeDescriptor"/>) -> 
	/// Property Grid für das Input Objekte Trimmer
	/// </summary>
	[GlobalizedType(BaseName = "SteelProfileGUIStringTable")]
	public class PG_Trimmer_Data : DynamicTypeDescriptor
	{
		/// <summary>
		/// Initialisierungsfunktion
		/// </summary>
		public PG_Trimmer_Data()
		{
			// Fields are assigned directly instead of through the properties. Several setters call
			// Set_Visibility or index PropertyCommands, and no command is registered until
			// AddPropertyCommands runs at the end of this constructor.
			m_iTrimmerType = NmFtTrimmerType.NmFtTrimmerType_Undefined;
			m_TrimmerForSpanDirection_SP = 0;
			m_TrimmerForSpanDirection_GIT = 0;
			m_fLeftDisFromOpeningSpanDirection = 0.0;
			m_fRightDisFromOpeningSpanDirection = 0.0;
			m_nTrimmerForSpanDirection = 0;
			m_fAnchorLengthLeftSpanDirection = 0.0;
			m_fAnchorLengthRightSpanDirection = 0.0;
			m_iAnchorageToBorder = AnchorageToBorderTyp.nein;
			m_TrimmerForCrossDirection_A_SP = 0;
			m_TrimmerForCrossDirection_A_GIT = 0;
			// Each fixture row gets a fresh object built with (0,0), so both fixture getters
			// return an object right after construction. Side A uses Input_Einbauteil_Nr1 and side
			// B uses Input_Einbauteil_Nr2.
			m_TrimmerForCrossDirection_A_EBT = new Input_Einbauteil_Nr1(0,0);
			m_fDisFromOpeningCrossDirection_A = 0.0;
			m_fAnchorLengthLeftCrossDirection_A = 0.0;
			m_fAnchorLengthRightCrossDirection_A = 0.0;
			m_TrimmerForCrossDirection_B_SP = 0;
			m_TrimmerForCrossDirection_B_GIT = 0;
			m_TrimmerForCrossDirection_B_EBT = new Input_Einbauteil_Nr2(0,0);
			m_fDisFromOpeningCrossDirection_B = 0.0;
			m_fAnchorLengthLeftCrossDirection_B = 0.0;
			m_fAnchorLengthRightCrossDirection_B = 0.0;
			m_TrimmerAddCrossDirection = 0;
			m_nTrimmerAddCrossDirection = 0;
			// Order matters: Set_Visibility looks up each row by name in PropertyCommands, so
			// every name must be registered before it runs.
			AddPropertyCommands();
			// The type is still Undefined at this point, so this call hides every row. The
			// overloaded constructor recomputes visibility after it chooses a type.
			Set_Visibility();
			// Validation commands do not depend on visibility. They are registered for all ten
			// measurement properties, whatever the trimmer type is.
			AddValidationCommands();
		}
		/// <summary>
		/// Initialisierungsfunktion
		/// </summary>
		/// <param name="fertigteiltype">Fertigteiltype (ELEMENT_W_OENB, ELEMENT_W_OEFF, ELEMENT_F_OENB,  ELEMENT_F_OEFF)</param>
		public PG_Trimmer_Data(FertigteilType fertigteiltype)
				: this()
		{
			// The element type is used only here to pick the trimmer type and is not stored.
			// Set_Visibility later reads SteelProfileDlg.fertigteiltype instead.
			switch (fertigteiltype)
			{
				// ELEMENT_W_OENB and ELEMENT_F_OENB both select the steel-profile layout.
				case FertigteilType.ELEMENT_W_OENB:
				case FertigteilType.ELEMENT_F_OENB:
				{
					m_iTrimmerType = NmFtTrimmerType.NmFtTrimmerType_Steelprofile;
					break;
				}
				// ELEMENT_W_OEFF and ELEMENT_F_OEFF both select the girder layout.
				case FertigteilType.ELEMENT_W_OEFF:
				case FertigteilType.ELEMENT_F_OEFF:
				{
					m_iTrimmerType = NmFtTrimmerType.NmFtTrimmerType_Girder;
					break;
				}
				// Any other element type falls through to fixtures, so this constructor never
				// leaves the type Undefined.
				default:
				{
					m_iTrimmerType = NmFtTrimmerType.NmFtTrimmerType_Fixtures;
					break;
				}
			}
			// Needed because this() already ran Set_Visibility while the type was Undefined.
			// Without this call every row would stay hidden until a setter recomputed visibility.
			Set_Visibility();
		}

		#region Eigenschaften + dazugehoerende Felder
		/// <summary>
		/// Drives which rows Set_Visibility shows. Undefined hides every row, and Fixtures also
		/// keeps the span anchor-length rows hidden in the AnchorageToBorder setter.
		/// </summary>
		private NmFtTrimmerType m_iTrimmerType;
		[PropertyOrder(0), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_TYP",
				DescriptionId = "IDS_OEFF_WECHSEL_TYP_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(NmFtTrimmerTypeStr))]
		public NmFtTrimmerType TrimmerType
		{
			get { return m_iTrimmerType; }
			set
			{
				m_iTrimmerType = value;
				// Recomputing here also hides the span anchor-length rows, because Set_Visibility
				// never shows them. They reappear only when AnchorageToBorder is set again.
				Set_Visibility();
			}
		}


		//Trimmereigenschaften
		private uint m_TrimmerForSpanDirection_SP;
		/// <summary>
		/// Catalog reference for the span-direction steel profile, displayed through
		/// Converter_Stahlprofil. It starts at 0, and while it is 0 the count row stays hidden.
		/// </summary>
		[PropertyOrder(1), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_SP_IN_SPAN_REF",
				DescriptionId = "IDS_OEFF_WECHSEL_SP_IN_SPAN_REF_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(Dormebex.TypeConverters.FertCatalog.Converter_Stahlprofil))]
		public uint TrimmerForSpanDirection_SP
		{
			get { return m_TrimmerForSpanDirection_SP; }
			set
			{
				m_TrimmerForSpanDirection_SP = value;
				// Visibility is recomputed because TrimmerForSpanDirectionAnz is shown only when
				// this value is non-zero in the steel-profile layout. For example, changing 0 to 5
				// makes the count row appear, and changing 5 back to 0 hides it again.
				Set_Visibility();
			}
		}


		private uint m_TrimmerForSpanDirection_GIT;
		/// <summary>
		/// Girder counterpart of the steel-profile reference, shown only in the girder layout. Its
		/// setter does not recompute visibility, since no row depends on this value.
		/// </summary>
		[PropertyOrder(2), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_GIT_IN_SPAN_REF",
				DescriptionId = "IDS_OEFF_WECHSEL_GIT_IN_SPAN_REF_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(Dormebex.TypeConverters.FertCatalog.Converter_Gittertraeger))]
		public uint TrimmerForSpanDirection_GIT
		{
			get { return m_TrimmerForSpanDirection_GIT; }
			set
			{
				m_TrimmerForSpanDirection_GIT = value;
			}
		}


		private double m_fLeftDisFromOpeningSpanDirection;
		/// <summary>
		/// The left and right distances from the opening are shown only in the girder layout. They
		/// carry PropertyDecPlaces with 3 decimal places and have a 0.0 to 100000.0 validation
		/// command in AddValidationCommands.
		/// </summary>
		[PropertyOrder(3), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_IN_SPAN_ABSTD_LINKS",
				DescriptionId = "IDS_OEFF_WECHSEL_IN_SPAN_ABSTD_LINKS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double LeftDisFromOpeningSpanDirection
		{
			get { return m_fLeftDisFromOpeningSpanDirection; }
			set
			{
				m_fLeftDisFromOpeningSpanDirection = value;
			}
		}
		private double m_fRightDisFromOpeningSpanDirection;
		/// <summary>
		/// Mirrors the left distance in category, drawing, decimals and range check; only the
		/// layout shows or hides both together.
		/// </summary>
		[PropertyOrder(4), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_IN_SPAN_ABSTD_RECHTS",
				DescriptionId = "IDS_OEFF_WECHSEL_IN_SPAN_ABSTD_RECHTS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double RightDisFromOpeningSpanDirection
		{
			get { return m_fRightDisFromOpeningSpanDirection; }
			set
			{
				m_fRightDisFromOpeningSpanDirection = value;
			}
		}


		private int m_nTrimmerForSpanDirection;
		/// <summary>
		/// Count row for the span-direction steel profile, displayed through NmComboInt0123. It has
		/// no validation command and is visible only in the steel-profile layout while
		/// TrimmerForSpanDirection_SP is non-zero.
		/// </summary>
		[PropertyOrder(5), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_IN_SPAN_ANZAHL",
				DescriptionId = "IDS_OEFF_WECHSEL_IN_SPAN_ANZAHL_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(NmComboInt0123))]
		public int TrimmerForSpanDirectionAnz
		{
			get { return m_nTrimmerForSpanDirection; }
			set
			{
				m_nTrimmerForSpanDirection = value;
			}
		}


		private double m_fAnchorLengthLeftSpanDirection;
		/// <summary>
		/// PropertyOrder 7 and 8 place both anchor lengths after AnchorageToBorder (order 6), even
		/// though they are declared before it. Their visibility is set only by the
		/// AnchorageToBorder setter.
		/// </summary>
		[PropertyOrder(7), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_IN_SPAN_TIEFE_LINKS",
				DescriptionId = "IDS_OEFF_WECHSEL_IN_SPAN_TIEFE_LINKS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double AnchorLengthLeftSpanDirection
		{
			get { return m_fAnchorLengthLeftSpanDirection; }
			set
			{
				m_fAnchorLengthLeftSpanDirection = value;
			}
		}
		private double m_fAnchorLengthRightSpanDirection;
		[PropertyOrder(8), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_IN_SPAN_TIEFE_RECHTS",
				DescriptionId = "IDS_OEFF_WECHSEL_IN_SPAN_TIEFE_RECHTS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double AnchorLengthRightSpanDirection
		{
			get { return m_fAnchorLengthRightSpanDirection; }
			set
			{
				m_fAnchorLengthRightSpanDirection = value;
			}
		}


		private AnchorageToBorderTyp m_iAnchorageToBorder;
		/// <summary>
		/// Chooses which span-direction anchor-length rows appear. Its own row is shown only in the
		/// girder layout.
		/// </summary>
		[PropertyOrder(6), PropertySvg(SvgId = "FT01"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_IN_SPAN_EINBIND_ANZ",
				DescriptionId = "IDS_OEFF_WECHSEL_IN_SPAN_EINBIND_ANZ_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_TYP_IN_SPAN", CategoryOrder = 1),
		TypeConverter(typeof(AnchorageToBorderTypStr))]
		public AnchorageToBorderTyp AnchorageToBorder
		{
			get { return m_iAnchorageToBorder; }
			set
			{
				m_iAnchorageToBorder = value;

				// Both rows are hidden first, so a change such as links to rechts does not leave
				// the previous side's row showing. This setter does not call Set_Visibility, which
				// would hide these rows again.
				PropertyCommand command = (PropertyCommand)PropertyCommands["AnchorLengthLeftSpanDirection"];
				command.Visible = false;
				command = (PropertyCommand)PropertyCommands["AnchorLengthRightSpanDirection"];
				command.Visible = false;
				// For Fixtures both rows stay hidden. Every other type, including Undefined and
				// Steelprofile, goes on to the side checks below.
				if (m_iTrimmerType != NmFtTrimmerType.NmFtTrimmerType_Fixtures)
				{
					// The enum member with underlying value 0 passes here, and so does rechts,
					// which shows the left length. Setting rechts therefore shows only
					// AnchorLengthLeftSpanDirection.
					if (m_iAnchorageToBorder == 0 || m_iAnchorageToBorder == AnchorageToBorderTyp.rechts)
					{
						command = (PropertyCommand)PropertyCommands["AnchorLengthLeftSpanDirection"];
						command.Visible = true;
					}
					// This is a separate if, not an else-if, so the value 0 passes both tests and
					// shows both rows, while links shows only the right length.
					if (m_iAnchorageToBorder == 0 || m_iAnchorageToBorder == AnchorageToBorderTyp.links)
					{
						command = (PropertyCommand)PropertyCommands["AnchorLengthRightSpanDirection"];
						command.Visible = true;
					}
				}
			}
		}

		private uint m_TrimmerForCrossDirection_A_SP;
		/// <summary>
		/// Side A rows use the FT02 drawing and category order 2. In the steel-profile layout this
		/// reference is the only side-A row shown, without distance or anchor lengths.
		/// </summary>
		[PropertyOrder(9), PropertySvg(SvgId = "FT02"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_SP_A_REF",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_SP_A_REF_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_A", CategoryOrder = 2),
		TypeConverter(typeof(Dormebex.TypeConverters.FertCatalog.Converter_Stahlprofil))]
		public uint TrimmerForCrossDirection_A_SP
		{
			get { return m_TrimmerForCrossDirection_A_SP; }
			set
			{
				m_TrimmerForCrossDirection_A_SP = value;
			}
		}

		private uint m_TrimmerForCrossDirection_A_GIT;
		/// <summary>
		/// Shown only in the girder layout. Storing it triggers no visibility change.
		/// </summary>
		[PropertyOrder(10), PropertySvg(SvgId = "FT02"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_GIT_A_REF",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_GIT_A_REF_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_A", CategoryOrder = 2),
		TypeConverter(typeof(Dormebex.TypeConverters.FertCatalog.Converter_Gittertraeger))]
		public uint TrimmerForCrossDirection_A_GIT
		{
			get { return m_TrimmerForCrossDirection_A_GIT; }
			set
			{
				m_TrimmerForCrossDirection_A_GIT = value;
			}
		}

		private Input_Einbauteil_Nr1 m_TrimmerForCrossDirection_A_EBT;
		/// <summary>
		/// Read-only fixture object for side A, shown only in the fixtures layout. Unlike most rows
		/// here, it has no TypeConverter attribute.
		/// </summary>
		[ReadOnly(true),
		PropertyOrder(11), PropertySvg(SvgId = "FT02"),
		GlobalizedProperty(DisplayNameId = "IDS_EINBAUTEIL",
				DescriptionId = "IDS_EINBAUTEIL_LINIE_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_A", CategoryOrder = 2)]
		public Input_Einbauteil_Nr1 TrimmerForCrossDirection_A_EBT
		{
			get { return m_TrimmerForCrossDirection_A_EBT; }
			set
			{
				m_TrimmerForCrossDirection_A_EBT = value;
			}
		}

		private double m_fDisFromOpeningCrossDirection_A;
		/// <summary>
		/// The side-A distance and both side-A anchor lengths below are shared by the girder and
		/// fixtures layouts. Each has a 0.0 to 100000.0 validation command.
		/// </summary>
		[PropertyOrder(12),PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT02"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_A_ABSTD",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_A_ABSTD_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_A", CategoryOrder = 2),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double DisFromOpeningCrossDirection_A
		{
			get { return m_fDisFromOpeningCrossDirection_A; }
			set
			{
				m_fDisFromOpeningCrossDirection_A = value;
			}
		}
		private double m_fAnchorLengthLeftCrossDirection_A;
		[PropertyOrder(13), PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT02"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_A_TIEFE_LINKS",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_A_TIEFE_LINKS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_A", CategoryOrder = 2),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double AnchorLengthLeftCrossDirection_A
		{
			get { return m_fAnchorLengthLeftCrossDirection_A; }
			set
			{
				m_fAnchorLengthLeftCrossDirection_A = value;
			}
		}
		private double m_fAnchorLengthRightCrossDirection_A;
		[PropertyOrder(14),PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT02"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_A_TIEFE_RECHTS",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_A_TIEFE_RECHTS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_A", CategoryOrder = 2),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double AnchorLengthRightCrossDirection_A
		{
			get { return m_fAnchorLengthRightCrossDirection_A; }
			set
			{
				m_fAnchorLengthRightCrossDirection_A = value;
			}
		}

		private uint m_TrimmerForCrossDirection_B_SP;
		/// <summary>
		/// Side B mirrors side A field for field, under the FT03 drawing and category order 3. Each
		/// layout shows the same set of rows for side B as it does for side A.
		/// </summary>
		[PropertyOrder(15), PropertySvg(SvgId = "FT03"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_SP_B_REF",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_SP_B_REF_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_B", CategoryOrder = 3),
		TypeConverter(typeof(Dormebex.TypeConverters.FertCatalog.Converter_Stahlprofil))]
		public uint TrimmerForCrossDirection_B_SP
		{
			get { return m_TrimmerForCrossDirection_B_SP; }
			set
			{
				m_TrimmerForCrossDirection_B_SP = value;
			}
		}
		private uint m_TrimmerForCrossDirection_B_GIT;
		[PropertyOrder(16), PropertySvg(SvgId = "FT03"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_GIT_B_REF",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_GIT_B_REF_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_B", CategoryOrder = 3),
		TypeConverter(typeof(Dormebex.TypeConverters.FertCatalog.Converter_Gittertraeger))]
		public uint TrimmerForCrossDirection_B_GIT
		{
			get { return m_TrimmerForCrossDirection_B_GIT; }
			set
			{
				m_TrimmerForCrossDirection_B_GIT = value;
			}
		}

		private Input_Einbauteil_Nr2 m_TrimmerForCrossDirection_B_EBT;
		/// <summary>
		/// Uses Input_Einbauteil_Nr2 where side A uses Input_Einbauteil_Nr1. It is also marked
		/// read-only for the grid.
		/// </summary>
		[ReadOnly(true),
		PropertyOrder(17), PropertySvg(SvgId = "FT03"),
		GlobalizedProperty(DisplayNameId = "IDS_EINBAUTEIL",
				DescriptionId = "IDS_EINBAUTEIL_LINIE_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_B", CategoryOrder = 3)]
		public Input_Einbauteil_Nr2 TrimmerForCrossDirection_B_EBT
		{
			get { return m_TrimmerForCrossDirection_B_EBT; }
			set
			{
				m_TrimmerForCrossDirection_B_EBT = value;
			}
		}

		private double m_fDisFromOpeningCrossDirection_B;
		/// <summary>
		/// The side-B distance and anchor lengths follow the same layouts and range as their side-A
		/// counterparts.
		/// </summary>
		[PropertyOrder(18),PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT03"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_B_ABSTD",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_B_ABSTD_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_B", CategoryOrder = 3),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double DisFromOpeningCrossDirection_B
		{
			get { return m_fDisFromOpeningCrossDirection_B; }
			set
			{
				m_fDisFromOpeningCrossDirection_B = value;
			}
		}
		private double m_fAnchorLengthLeftCrossDirection_B;
		[PropertyOrder(19),PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT03"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_B_TIEFE_LINKS",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_B_TIEFE_LINKS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_B", CategoryOrder = 3),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double AnchorLengthLeftCrossDirection_B
		{
			get { return m_fAnchorLengthLeftCrossDirection_B; }
			set
			{
				m_fAnchorLengthLeftCrossDirection_B = value;
			}
		}
		private double m_fAnchorLengthRightCrossDirection_B;
		[PropertyOrder(20),PropertyDecPlaces(DecimalPlaces = 3), PropertySvg(SvgId = "FT03"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_B_TIEFE_RECHTS",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_B_TIEFE_RECHTS_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_VORZUG_TYP_B", CategoryOrder = 3),
		TypeConverter(typeof(Dormebex.TypeConverters.Converter_Dimension))]
		public double AnchorLengthRightCrossDirection_B
		{
			get { return m_fAnchorLengthRightCrossDirection_B; }
			set
			{
				m_fAnchorLengthRightCrossDirection_B = value;
			}
		}


		private uint m_TrimmerAddCrossDirection;
		/// <summary>
		/// Additional cross-direction steel profile in category order 4. Its row appears only in
		/// the steel-profile layout, and only while SteelProfileDlg.fertigteiltype is
		/// ELEMENT_W_OENB.
		/// </summary>
		[PropertyOrder(21), PropertySvg(SvgId = "FT04"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_ZUSATZ_REF",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_ZUSATZ_REF_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_ZUSATZ", CategoryOrder = 4),
		TypeConverter(typeof(Dormebex.TypeConverters.FertCatalog.Converter_Stahlprofil))]
		public uint TrimmerAddCrossDirection
		{
			get { return m_TrimmerAddCrossDirection; }
			set
			{
				m_TrimmerAddCrossDirection = value;
				// Visibility is recomputed because the count row below is shown only while this
				// value is non-zero.
				Set_Visibility();
			}
		}

		private int m_nTrimmerAddCrossDirection;
		/// <summary>
		/// Count for the additional profile, displayed through NmComboInt012 and without a
		/// validation command.
		/// </summary>
		[PropertyOrder(22), PropertySvg(SvgId = "FT04"),
		GlobalizedProperty(DisplayNameId = "IDS_OEFF_WECHSEL_QUER_SPAN_ZUSATZ_ANZAHL",
				DescriptionId = "IDS_OEFF_WECHSEL_QUER_SPAN_ZUSATZ_ANZAHL_DESC",
				CategoryId = "IDS_OEFF_WECHSEL_QUER_SPAN_ZUSATZ", CategoryOrder = 4),
		TypeConverter(typeof(NmComboInt012))]
		public int TrimmerAddCrossDirectionAnz
		{
			get { return m_nTrimmerAddCrossDirection; }
			set
			{
				m_nTrimmerAddCrossDirection = value;
			}
		}



		#endregion

		#region add Commands
		/// <summary>
		/// interne Funktion zum Verdrahten der Commands
		/// </summary>
		private void AddPropertyCommands()
		{
			//verdrahten der commands (ReadOnly, IsVisible)
			PropertyCommands.Add(new PropertyCommand("TrimmerType", true, false));
			// Each key must match its property name exactly, because Set_Visibility, the
			// AnchorageToBorder setter and the validation list look rows up by these strings. A
			// renamed property needs every such string changed with it.
			PropertyCommands.Add(new PropertyCommand("TrimmerForSpanDirection_SP", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForSpanDirection_GIT", true, false));
			PropertyCommands.Add(new PropertyCommand("LeftDisFromOpeningSpanDirection", true, false));
			PropertyCommands.Add(new PropertyCommand("RightDisFromOpeningSpanDirection", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForSpanDirectionAnz", true, false));
			PropertyCommands.Add(new PropertyCommand("AnchorLengthLeftSpanDirection", true, false));
			PropertyCommands.Add(new PropertyCommand("AnchorLengthRightSpanDirection", true, false));
			PropertyCommands.Add(new PropertyCommand("AnchorageToBorder", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForCrossDirection_A_SP", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForCrossDirection_A_GIT", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForCrossDirection_A_EBT", true, false));
			PropertyCommands.Add(new PropertyCommand("DisFromOpeningCrossDirection_A", true, false));
			PropertyCommands.Add(new PropertyCommand("AnchorLengthLeftCrossDirection_A", true, false));
			PropertyCommands.Add(new PropertyCommand("AnchorLengthRightCrossDirection_A", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForCrossDirection_B_SP", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForCrossDirection_B_GIT", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerForCrossDirection_B_EBT", true, false));
			PropertyCommands.Add(new PropertyCommand("DisFromOpeningCrossDirection_B", true, false));
			PropertyCommands.Add(new PropertyCommand("AnchorLengthLeftCrossDirection_B", true, false));
			PropertyCommands.Add(new PropertyCommand("AnchorLengthRightCrossDirection_B", true, false));
			PropertyCommands.Add(new PropertyCommand("TrimmerAddCrossDirection", true, false));
			// All 23 properties get a command here. A property added to the class needs one too
			// before Set_Visibility can address it.
			PropertyCommands.Add(new PropertyCommand("TrimmerAddCrossDirectionAnz", true, false));

		}
		/// <summary>
		/// interne Funktion zum setzen der Visibilities
		/// </summary>
		private void Set_Visibility()
		{

			//alle auf nicht Sichtbar setzen
			PropertyCommand command = (PropertyCommand)PropertyCommands["TrimmerType"];
			// Every row is reset first, so only the branch below for the current type decides what
			// is shown. TrimmerType is hidden here, and no branch shows it again.
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForSpanDirection_SP"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForSpanDirection_GIT"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["LeftDisFromOpeningSpanDirection"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["RightDisFromOpeningSpanDirection"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForSpanDirectionAnz"];
			command.Visible = false;
			// The span anchor lengths are hidden here and left to the AnchorageToBorder setter. As
			// a result, any call of this method hides them until that property is set again.
			command = (PropertyCommand)PropertyCommands["AnchorLengthLeftSpanDirection"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["AnchorLengthRightSpanDirection"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["AnchorageToBorder"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_A_SP"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_A_GIT"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_A_EBT"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["DisFromOpeningCrossDirection_A"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["AnchorLengthLeftCrossDirection_A"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["AnchorLengthRightCrossDirection_A"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_B_SP"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_B_GIT"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_B_EBT"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["DisFromOpeningCrossDirection_B"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["AnchorLengthLeftCrossDirection_B"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["AnchorLengthRightCrossDirection_B"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerAddCrossDirection"];
			command.Visible = false;
			command = (PropertyCommand)PropertyCommands["TrimmerAddCrossDirectionAnz"];
			command.Visible = false;

			//ansteuern der sichtbaren Felder
			if (m_iTrimmerType == NmFtTrimmerType.NmFtTrimmerType_Steelprofile)
			{
				//sichtbar setzen
				command = (PropertyCommand)PropertyCommands["TrimmerForSpanDirection_SP"];
				// Steel-profile layout: the span reference and both cross references are shown,
				// with counts only for non-zero references. For example, with
				// TrimmerForSpanDirection_SP = 0 and the dialog type not ELEMENT_W_OENB, exactly
				// three rows show.
				command.Visible = true;

				if (m_TrimmerForSpanDirection_SP != 0)
				{
					command = (PropertyCommand)PropertyCommands["TrimmerForSpanDirectionAnz"];
					command.Visible = true;
				}
				command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_A_SP"];
				command.Visible = true;

				command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_B_SP"];
				command.Visible = true;
                // Reads the dialog's static element type at call time, not the value passed to the
                // constructor. An ELEMENT_F_OENB element also gets the steel-profile layout, but
                // only ELEMENT_W_OENB in the dialog reveals the additional profile rows.
                if (SteelProfileDlg.fertigteiltype == FertigteilType.ELEMENT_W_OENB)
                {
                    command = (PropertyCommand)PropertyCommands["TrimmerAddCrossDirection"];
                    command.Visible = true;
                    // The count row follows its profile: with TrimmerAddCrossDirection = 0 only
                    // the profile row is shown.
                    if (m_TrimmerAddCrossDirection != 0)
                    {
                        command = (PropertyCommand)PropertyCommands["TrimmerAddCrossDirectionAnz"];
                        command.Visible = true;
                    }
                }
			}
			else if (m_iTrimmerType == NmFtTrimmerType.NmFtTrimmerType_Girder)
			{
				//sichtbar setzen
				command = (PropertyCommand)PropertyCommands["TrimmerForSpanDirection_GIT"];
				// Girder layout: the span girder with its two distances and AnchorageToBorder are
				// shown first. Sides A and B then each show reference, distance and both anchor
				// lengths, twelve rows in all, with no count row.
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["LeftDisFromOpeningSpanDirection"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["RightDisFromOpeningSpanDirection"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorageToBorder"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_A_GIT"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["DisFromOpeningCrossDirection_A"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthLeftCrossDirection_A"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthRightCrossDirection_A"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_B_GIT"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["DisFromOpeningCrossDirection_B"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthLeftCrossDirection_B"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthRightCrossDirection_B"];
				command.Visible = true;
			}
			else if (m_iTrimmerType == NmFtTrimmerType.NmFtTrimmerType_Fixtures)
			{
				//sichtbar setzen
				command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_A_EBT"];
				// Fixtures layout: no span-direction rows are shown, only the read-only fixture
				// object with distance and anchor lengths for each cross side, eight rows in all.
				// An Undefined type matches no branch and leaves every row hidden.
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["DisFromOpeningCrossDirection_A"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthLeftCrossDirection_A"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthRightCrossDirection_A"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["TrimmerForCrossDirection_B_EBT"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["DisFromOpeningCrossDirection_B"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthLeftCrossDirection_B"];
				command.Visible = true;
				command = (PropertyCommand)PropertyCommands["AnchorLengthRightCrossDirection_B"];
				command.Visible = true;
			}
		}

		/// <summary>
		/// Verdrahten der ValidationsCommands. Diese werden nicht so wie PropertyCommands direkt verdrahtet, 
		/// da anstatt der Funktion ValidateValue die Funktion Visit im Viidsaktor aufgerufen wird, die dann das
		/// Objekt-Of-Interest bestimmt und an IsValid(XXX XXXdd) im PropertyValidationCommand weiterreicht (hier XXX= Typ des Props.
		/// </summary>
		private void AddValidationCommands()
		{
			//hinzufuegen der properties, bei denen die Validation aufgerufen werden soll
			PropertyValidationCommands.Add(new PropertyValidationCommand("LeftDisFromOpeningSpanDirection", 0.0, 100000.0));
			// Only the ten double measurements get a range check, each with bounds 0.0 and
			// 100000.0. The catalog references, counts, fixture objects and AnchorageToBorder have
			// none.
			PropertyValidationCommands.Add(new PropertyValidationCommand("RightDisFromOpeningSpanDirection", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("AnchorLengthLeftSpanDirection", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("AnchorLengthRightSpanDirection", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("DisFromOpeningCrossDirection_A", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("AnchorLengthLeftCrossDirection_A", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("AnchorLengthRightCrossDirection_A", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("DisFromOpeningCrossDirection_B", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("AnchorLengthLeftCrossDirection_B", 0.0, 100000.0));
			// These names must match the property names in the same way as the PropertyCommands
			// keys.
			PropertyValidationCommands.Add(new PropertyValidationCommand("AnchorLengthRightCrossDirection_B", 0.0, 100000.0));
		}
		#endregion
	}
	#endregion
}
