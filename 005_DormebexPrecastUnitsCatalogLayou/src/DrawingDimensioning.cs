/*
 * Holds the drawing-dimensioning settings that a property grid shows and edits. These cover
 * distances between dimension lines, per-side maximum counts, arc handling, and on/off switches
 * for elevation, plan, fixture and reinforcement dimensioning. Every public property is a bare
 * get/set over a private field with no validation, so callers can store any value the field type
 * allows. The attributes give the grid each property's category id and order, position, label and
 * description resource ids, and the converter or check-box editor to use. Both nested enums are
 * displayed as localized text through the nested converters, which pair each enum member with a
 * catalog string.
 */
namespace Dormebex.PrecastUnits.Catalog.Layout
{
	using System.ComponentModel;
	using System.Drawing.Design;
	using Dormebex.BeltaNo;
	using KonverterBase = Dormebex.BeltaNo.KonverterBase;
	using Dormebex.PropertyGrid.Attribut;
	using Dormebex.PropertyGrid.Commands;
	using Dormebex.TypeConverters;
	using UITypeEditors;

	/// <summary>
	/// Fields keep their language defaults (0, false, the first enum member) until a setter runs;
	/// no property checks ranges or links one option to another.
	/// </summary>
	public class DrawingDimensioning : LayoutCategory
	{
		/// <summary>
		/// The grid gets this enum's display text from Converter_DimensionArc; an unset m_Arc is
		/// as_discrete_lines because that member has value 0.
		/// </summary>
		[TypeConverter(typeof (Converter_DimensionArc))]
		public enum DimensionArcFlag
		{
			as_discrete_lines,
			as_true_arcs,
		}

		/// <summary>
		/// With the default value 0, both Overall and CenterGravity start as dimensioning_styles_no
		/// until set.
		/// </summary>
		[TypeConverter(typeof (Converter_DimensioningStyles))]
		public enum DimensioningStyles
		{
			dimensioning_styles_no,
			dimensioning_styles_horizontal,
			dimensioning_styles_vertical,
			dimensioning_styles_all,
		}

		private double m_DistanceViewDimLine;

		private double m_DistanceDimLines;

		/// <summary>
		/// The four count fields are ushort, so the type itself limits them to 0–65535; the
		/// properties exposing them are named MaxBottom, MaxTop, MaxLeft and MaxRight.
		/// </summary>
		private ushort m_CountBottom;

		private ushort m_CountTop;

		private ushort m_CountLeft;

		private ushort m_CountRight;

		private bool m_LayerDepth;

		/// <summary>
		/// m_Arc and m_ArcAsDiscreteLines are stored independently; setting one never changes the
		/// other.
		/// </summary>
		private DimensionArcFlag m_Arc;

		private bool m_ArcAsDiscreteLines;

		private double m_ArcAllowedEdgeOffset;

		private bool m_ElevationBaseEdges;

		private bool m_ElevationPanelEdges;

		private bool m_ElevationRecesses;

		private DimensioningStyles m_Overall;

		private bool m_PanelEdge;

		/// <summary>
		/// m_StandardGirders is declared among the plan flags but its property appears at grid
		/// position 12 with the reinforcement options.
		/// </summary>
		private bool m_Recesses;
		private bool m_StandardGirders;

		private bool m_LongitBars;

		private bool m_CrossBars;

		private bool m_SecBars;

		private bool m_SecGirders;

		private bool m_ShearGirders;

		private bool m_SecMeshes;

		private bool m_BentUpMeshes;

		private bool m_StirrupGroups;

		private bool m_SymbolShapedFixtures;

		private bool m_LinearFixtures;

		private bool m_SurfaceFixtures;

		/// <summary>
		/// Backs the property SpecialShell, not a property of the same name.
		/// </summary>
		private bool m_SpecialFormwork;

		private DimensioningStyles m_CenterGravity;

		private bool m_SteelSection;

		private bool m_Ribs;

		/// <summary>
		/// A null drawing is skipped, so nothing is added to SvgCommands; a non-null one is added
		/// once per constructed instance.
		/// </summary>
		public DrawingDimensioning(ISvgCommand drawing)
		{
			if (drawing != null)
				SvgCommands.Add(drawing);
		}

		#region Options

		/// <summary>
		/// Category 9700442 with CategoryOrder 1 puts this and the next five options in the first
		/// grid group; KonverterBase.Fdouble handles the double's text conversion.
		/// </summary>
		[TypeConverter(typeof (KonverterBase.Fdouble))]
		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9700442", CategoryOrder = 1, DisplayNameId = "9700334_1",
			DescriptionId = "9700334_2")]
		public double DistanceViewDimLine
		{
			get { return m_DistanceViewDimLine; }
			set { m_DistanceViewDimLine = value; }
		}

		[TypeConverter(typeof (KonverterBase.Fdouble))]
		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700442", CategoryOrder = 1, DisplayNameId = "9700335_1",
			DescriptionId = "9700335_2")]
		public double DistanceDimLines
		{
			get { return m_DistanceDimLines; }
			set { m_DistanceDimLines = value; }
		}

		/// <summary>
		/// MaxBottom, MaxTop, MaxLeft and MaxRight share DescriptionId 9700336_2 and differ only in
		/// label and order; each maps to the matching m_Count field.
		/// </summary>
		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9700442", CategoryOrder = 1, DisplayNameId = "9700336_1",
			DescriptionId = "9700336_2")]
		public ushort MaxBottom
		{
			get { return m_CountBottom; }
			set { m_CountBottom = value; }
		}

		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "9700442", CategoryOrder = 1, DisplayNameId = "9700337",
			DescriptionId = "9700336_2")]
		public ushort MaxTop
		{
			get { return m_CountTop; }
			set { m_CountTop = value; }
		}

		[PropertyOrder(5)]
		[GlobalizedProperty(CategoryId = "9700442", CategoryOrder = 1, DisplayNameId = "9700338",
			DescriptionId = "9700336_2")]
		public ushort MaxLeft
		{
			get { return m_CountLeft; }
			set { m_CountLeft = value; }
		}

		[PropertyOrder(6)]
		[GlobalizedProperty(CategoryId = "9700442", CategoryOrder = 1, DisplayNameId = "9700339",
			DescriptionId = "9700336_2")]
		public ushort MaxRight
		{
			get { return m_CountRight; }
			set { m_CountRight = value; }
		}

		#endregion

		#region Arc Settings

		/// <summary>
		/// LayerDepth is the only property in category 9700443 (CategoryOrder 2); it uses the same
		/// DisplayNameId 9701517 as Arc, which sits in category 9701463, so the two get the same
		/// label in separate groups.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[GlobalizedProperty(CategoryId = "9700443", CategoryOrder = 2, DisplayNameId = "9701517",
			DescriptionId = "9700444")]
		[PropertyOrder(1)]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool LayerDepth
		{
			get { return m_LayerDepth; }
			set { m_LayerDepth = value; }
		}

		/// <summary>
		/// No converter is attached here; the grid takes Converter_DimensionArc from the
		/// TypeConverter attribute on the DimensionArcFlag enum.
		/// </summary>
		[GlobalizedProperty(CategoryId = "9701463", CategoryOrder = 3, DisplayNameId = "9701517",
			DescriptionId = "9700445")]
		[PropertyOrder(1)]
		public DimensionArcFlag Arc
		{
			get { return m_Arc; }
			set { m_Arc = value; }
		}

		/// <summary>
		/// Check-box editor and converter make this bool a toggle; it is position 2 of the arc
		/// group (category 9701463, CategoryOrder 3).
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[GlobalizedProperty(CategoryId = "9701463", CategoryOrder = 3, DisplayNameId = "9700340_1",
			DescriptionId = "9700340_2")]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(2)]
		public bool ArcOutsideAsDiscreteLines
		{
			get { return m_ArcAsDiscreteLines; }
			set { m_ArcAsDiscreteLines = value; }
		}

		/// <summary>
		/// A plain double with no range check; negative or zero offsets are stored as entered.
		/// </summary>
		[TypeConverter(typeof (KonverterBase.Fdouble))]
		[GlobalizedProperty(CategoryId = "9701463", CategoryOrder = 3, DisplayNameId = "9700446_1",
			DescriptionId = "9700446_2")]
		[PropertyOrder(3)]
		public double ArcAllowedEdgeOffset
		{
			get { return m_ArcAllowedEdgeOffset; }
			set { m_ArcAllowedEdgeOffset = value; }
		}

		#endregion

		#region Elevation Settings

		/// <summary>
		/// The three elevation flags form category 9700563 at CategoryOrder 4 and all use
		/// DescriptionId 9700564_2.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9700563", CategoryOrder = 4, DisplayNameId = "9700564_1",
			DescriptionId = "9700564_2")]
		public bool ElevationBaseEdges
		{
			get { return m_ElevationBaseEdges; }
			set { m_ElevationBaseEdges = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700563", CategoryOrder = 4, DisplayNameId = "9701332",
			DescriptionId = "9700564_2")]
		public bool ElevationPanelEdges
		{
			get { return m_ElevationPanelEdges; }
			set { m_ElevationPanelEdges = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9700563", CategoryOrder = 4, DisplayNameId = "9701333",
			DescriptionId = "9700564_2")]
		public bool ElevationRecesses
		{
			get { return m_ElevationRecesses; }
			set { m_ElevationRecesses = value; }
		}

		#endregion

		#region Plan Settings

		/// <summary>
		/// From Overall through Ribs every property uses category 9701462 with CategoryOrder 5, so
		/// the #region blocks below only group code; in the grid they form one category ordered by
		/// PropertyOrder 1 to 19.
		/// </summary>
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9700276",
			DescriptionId = "9700447")]
		[PropertyOrder(1)]
		public DimensioningStyles Overall
		{
			get { return m_Overall; }
			set { m_Overall = value; }
		}

		/// <summary>
		/// PanelEdge and Recesses reuse the DisplayNameIds 9701332 and 9701333 of
		/// ElevationPanelEdges and ElevationRecesses, so the labels match and only the category
		/// tells them apart.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701332",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(2)]
		public bool PanelEdge
		{
			get { return m_PanelEdge; }
			set { m_PanelEdge = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701333",
			DescriptionId = "9700447")]
		public bool Recesses
		{
			get { return m_Recesses; }
			set { m_Recesses = value; }
		}

		#endregion

		#region Fixtures

		/// <summary>
		/// Fixture toggles continue the plan category at positions 4 to 7.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701343",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool SymbolShapedFixtures
		{
			get { return m_SymbolShapedFixtures; }
			set { m_SymbolShapedFixtures = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[PropertyOrder(5)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701344",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool LinearFixtures
		{
			get { return m_LinearFixtures; }
			set { m_LinearFixtures = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[PropertyOrder(6)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701345",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool SurfaceFixtures
		{
			get { return m_SurfaceFixtures; }
			set { m_SurfaceFixtures = value; }
		}

		/// <summary>
		/// Reads and writes m_SpecialFormwork.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[PropertyOrder(7)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701546",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool SpecialShell
		{
			get { return m_SpecialFormwork; }
			set { m_SpecialFormwork = value; }
		}

		/// <summary>
		/// Like Overall, this takes a DimensioningStyles value and is displayed through
		/// Converter_DimensioningStyles from the enum's attribute.
		/// </summary>
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701449",
			DescriptionId = "9700447")]
		[PropertyOrder(8)]
		public DimensioningStyles CenterGravity
		{
			get { return m_CenterGravity; }
			set { m_CenterGravity = value; }
		}

		#endregion

		#region Girders and Reinforcement

		/// <summary>
		/// Reinforcement toggles run from position 9 (LongitBars) to 17 (StirrupGroups); their
		/// declaration order differs from PropertyOrder, which sets grid order.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[PropertyOrder(9)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701335",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool LongitBars
		{
			get { return m_LongitBars; }
			set { m_LongitBars = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[PropertyOrder(10)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701336",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool CrossBars
		{
			get { return m_CrossBars; }
			set { m_CrossBars = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[PropertyOrder(11)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701337",
			DescriptionId = "9700447")]
		[TypeConverter(typeof (Converter_CheckBox))]
		public bool SecBars
		{
			get { return m_SecBars; }
			set { m_SecBars = value; }
		}

		/// <summary>
		/// Declared after SecBars and shown at position 12, ahead of ShearGirders (13) and
		/// SecGirders (14).
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(12)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701334",
			DescriptionId = "9700447")]
		public bool StandardGirders
		{
			get { return m_StandardGirders; }
			set { m_StandardGirders = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(13)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701339",
			DescriptionId = "9700447")]
		public bool ShearGirders
		{
			get { return m_ShearGirders; }
			set { m_ShearGirders = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(14)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701338",
			DescriptionId = "9700447")]
		public bool SecGirders
		{
			get { return m_SecGirders; }
			set { m_SecGirders = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(15)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701340",
			DescriptionId = "9700447")]
		public bool SecMeshes
		{
			get { return m_SecMeshes; }
			set { m_SecMeshes = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(16)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701341",
			DescriptionId = "9700447")]
		public bool BentUpMeshes
		{
			get { return m_BentUpMeshes; }
			set { m_BentUpMeshes = value; }
		}

		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(17)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9701342",
			DescriptionId = "9700447")]
		public bool StirrupGroups
		{
			get { return m_StirrupGroups; }
			set { m_StirrupGroups = value; }
		}

		#endregion

		#region Miscellaneous

		/// <summary>
		/// SteelSection and Ribs close the plan category at positions 18 and 19.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[PropertyOrder(18)]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9700358",
			DescriptionId = "9700447")]
		public bool SteelSection
		{
			get { return m_SteelSection; }
			set { m_SteelSection = value; }
		}

		/// <summary>
		/// Ribs is the last entry in the plan category, at position 19.
		/// </summary>
		[Editor(typeof (Editor_CheckBox), typeof (UITypeEditor))]
		[TypeConverter(typeof (Converter_CheckBox))]
		[GlobalizedProperty(CategoryId = "9701462", CategoryOrder = 5, DisplayNameId = "9700595",
			DescriptionId = "9700447")]
		[PropertyOrder(19)]
		public bool Ribs
		{
			get { return m_Ribs; }
			set { m_Ribs = value; }
		}

		#endregion

		#region Converters

		/// <summary>
		/// The base constructor receives the enum type; each addPair then maps a member to text
		/// fetched by Resources.getStringCatalog from catalog 9701346 with a German literal and an
		/// entry index.
		/// </summary>
		private class Converter_DimensionArc : Converter_EnumString
		{
			public Converter_DimensionArc()
				: base(typeof (DimensionArcFlag))
			{
				// One catalog id serves both entries; index 1 goes with as_discrete_lines and
				// index 2 with as_true_arcs.
				var idCatalog = 9701346;
				addPair(DimensionArcFlag.as_discrete_lines, Resources.getStringCatalog(idCatalog, "als Einzelstrecken", 1));
				addPair(DimensionArcFlag.as_true_arcs, Resources.getStringCatalog(idCatalog, "als echter Bogen", 2));
			}
		}

		/// <summary>
		/// Same scheme as Converter_DimensionArc, using catalog 9702023 and indices 1 to 4 for the
		/// four members in declaration order.
		/// </summary>
		private class Converter_DimensioningStyles : Converter_EnumString
		{
			public Converter_DimensioningStyles()
				: base(typeof (DimensioningStyles))
			{
				var idCatalog = 9702023;
				addPair(DimensioningStyles.dimensioning_styles_no, Resources.getStringCatalog(idCatalog, "nein", 1));
				// Index 2 gives the horizontal text and index 3 the vertical one, so swapping
				// these calls would swap the labels shown in the grid.
				addPair(DimensioningStyles.dimensioning_styles_horizontal,
					Resources.getStringCatalog(idCatalog, "horizontal", 2));
				addPair(DimensioningStyles.dimensioning_styles_vertical,
					Resources.getStringCatalog(idCatalog, "vertikal", 3));
				// dimensioning_styles_all takes entry 4 of the catalog.
				addPair(DimensioningStyles.dimensioning_styles_all, Resources.getStringCatalog(idCatalog, "beide", 4));
			}
		}

		#endregion
	}
}
