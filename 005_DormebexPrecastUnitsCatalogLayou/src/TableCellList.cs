/*
 * Holds list-related table settings as plain ushort counts and sizes, bool switches and a few
 * enums, sorted into six property-grid categories by CategoryId. Apart from the constructor and
 * the two string forms, every accessor reads or writes one field with no checks. The one shared
 * state is m_Pattern, reached through both Pattern and PatternDormerio; the constructor asks
 * mallpl.IsDormerioStartDone once and registers commands with opposite flags for those two
 * entries. PatternDimensions has an object property for the grid and a hidden string form built by
 * its TypeConverter.
 */
using System.Resources;
using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.Interfaces;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.BeltaNo;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	public class TableCellList : LayoutCategory
	{
		/// <summary>
		/// Every ushort field starts at 0 and accepts 0 to 65535; nothing here bounds or
		/// cross-checks them, so a width or column count of 0 is stored as is.
		/// </summary>
		private ushort m_StirrupCages;
		private bool m_StirrupCagesForm;
		private ushort m_StirrupCagesDrawingWidth;
		private ushort m_StirrupCagesDrawingHeight;
		private bool m_StirrupCagesShowSegmentLengths;

		private ushort m_BendingShapes;
		private ushort m_BendingShapesColumns;
		private ushort m_BendingShapesWidth;
		private ushort m_BendingShapesHeight;
		private bool m_BendingShapesShowSegmentLengths;

		private ushort m_StirrupShapes;
		private ushort m_StirrupShapesColumns;
		private ushort m_StirrupShapesWidth;
		private ushort m_StirrupShapesHeight;
		private bool m_StirrupShapesShowSegmentLengths;

		private ushort m_SymbolFixture;
		private ushort m_LinearFixture;
		private ushort m_SurfaceFixture;
		private FixtureTexts m_FixtureText;

		/// <summary>
		/// Pairs the four FixtureTexts values with catalog strings under one resource id; the
		/// trailing index runs one ahead of the enum value, so plan_text (1) uses index 2 and
		/// reference_text (3) uses index 4.
		/// </summary>
		private class Converter_FixtureText : Converter_EnumString
		{
			public Converter_FixtureText()
				:
				base(typeof(FixtureTexts))
			{
				const int resId = 9701512;

				addPair(FixtureTexts.catalog_text,		Resources.getStringCatalog(resId, "lt. EBT-Katalog", 1));
				addPair(FixtureTexts.plan_text,			Resources.getStringCatalog(resId, "Plantext", 2));
				addPair(FixtureTexts.list_text,			Resources.getStringCatalog(resId, "Listentext", 3));
				addPair(FixtureTexts.reference_text,	Resources.getStringCatalog(resId, "Referenztext", 4));
			}
		}

		[TypeConverter(typeof(Converter_FixtureText))]
		public enum FixtureTexts
		{
			/// <summary>
			/// The explicit 0 makes catalog_text the starting value of m_FixtureText, which has no
			/// initialiser.
			/// </summary>
			catalog_text = 0,
			plan_text,
			list_text,
			reference_text
		}

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9701390", CategoryOrder=1, DisplayNameId = "9700519_1", DescriptionId = "9700519_2")]
		public ushort StirrupCages
		{
			get { return m_StirrupCages; }
			set { m_StirrupCages = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9701390", CategoryOrder=1, DisplayNameId = "9700540_1", DescriptionId = "9700540_2")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool StirrupCagesForm
		{
			get { return m_StirrupCagesForm; }
			set { m_StirrupCagesForm = value; }
		}
		
		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9701390", CategoryOrder=1, DisplayNameId = "9701372", DescriptionId = "9700537")]
		public ushort StirrupCagesDrawingWidth
		{
			get { return m_StirrupCagesDrawingWidth; }
			set { m_StirrupCagesDrawingWidth = value; }
		}

		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "9701390", CategoryOrder=1, DisplayNameId = "9701373", DescriptionId = "9700538")]
		public ushort StirrupCagesDrawingHeight
		{
			get { return m_StirrupCagesDrawingHeight; }
			set { m_StirrupCagesDrawingHeight = value; }
		}

		[PropertyOrder(5)]
		[GlobalizedProperty(CategoryId = "9701390", CategoryOrder=1, DisplayNameId = "9700539_1", DescriptionId = "9700539_2")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool StirrupCagesShowSegmentLengths
		{
			get { return m_StirrupCagesShowSegmentLengths; }
			set { m_StirrupCagesShowSegmentLengths = value; }
		}

		/// <summary>
		/// The three shape groups reuse the same DisplayNameId and DescriptionId values for
		/// matching members, so only the CategoryId separates, for example, StirrupCages,
		/// BendingShapes and StirrupShapes in the grid.
		/// </summary>
		[PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9701391", CategoryOrder = 2, DisplayNameId = "9700519_1", DescriptionId = "9700519_2")]
        public ushort BendingShapes
		{
			get { return m_BendingShapes; }
			set { m_BendingShapes = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9701391", CategoryOrder=2, DisplayNameId = "9700541_1", DescriptionId = "9700541_2")]
		public ushort BendingShapesColumns
		{
			get { return m_BendingShapesColumns; }
			set { m_BendingShapesColumns = value; }
		}

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9701391", CategoryOrder=2, DisplayNameId = "9701372", DescriptionId = "9700537")]
		public ushort BendingShapesWidth
		{
			get { return m_BendingShapesWidth; }
			set { m_BendingShapesWidth = value; }
		}

		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "9701391", CategoryOrder=2, DisplayNameId = "9701373", DescriptionId = "9700538")]
		public ushort BendingShapesHeight
		{
			get { return m_BendingShapesHeight; }
			set { m_BendingShapesHeight = value; }
		}

		[PropertyOrder(5)]
		[GlobalizedProperty(CategoryId = "9701391", CategoryOrder = 2, DisplayNameId = "9700539_1", DescriptionId = "9700539_2")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool BendingShapesShowSegmentLengths
		{
			get { return m_BendingShapesShowSegmentLengths; }
			set { m_BendingShapesShowSegmentLengths = value; }
		}

		[PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9701392", CategoryOrder = 3, DisplayNameId = "9700519_1", DescriptionId = "9700519_2")]
        public ushort StirrupShapes
		{
			get { return m_StirrupShapes; }
			set { m_StirrupShapes = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9701392", CategoryOrder=3, DisplayNameId = "9700541_1", DescriptionId = "9700541_2")]
		public ushort StirrupShapesColumns
		{
			get { return m_StirrupShapesColumns; }
			set { m_StirrupShapesColumns = value; }
		}

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9701392", CategoryOrder=3, DisplayNameId = "9701372", DescriptionId = "9700537")]
		public ushort StirrupShapesWidth
		{
			get { return m_StirrupShapesWidth; }
			set { m_StirrupShapesWidth = value; }
		}

		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "9701392", CategoryOrder=3, DisplayNameId = "9701373", DescriptionId = "9700538")]
		public ushort StirrupShapesHeight
		{
			get { return m_StirrupShapesHeight; }
			set { m_StirrupShapesHeight = value; }
		}

		[PropertyOrder(5)]
		[GlobalizedProperty(CategoryId = "9701392", CategoryOrder=3, DisplayNameId = "9700539_1", DescriptionId = "9700539_2")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool StirrupShapesShowSegmentLengths
		{
			get { return m_StirrupShapesShowSegmentLengths; }
			set { m_StirrupShapesShowSegmentLengths = value; }
		}

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9700145", CategoryOrder=4, DisplayNameId = "9700542", DescriptionId = "9700519_2")]
		public ushort SymbolFixture
		{
			get { return m_SymbolFixture; }
			set { m_SymbolFixture = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700145", CategoryOrder=4, DisplayNameId = "9700543", DescriptionId = "9700519_2")]
		public ushort LinearFixture
		{
			get { return m_LinearFixture; }
			set { m_LinearFixture = value; }
		}

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9700145", CategoryOrder=4, DisplayNameId = "9700544", DescriptionId = "9700519_2")]
		public ushort SurfaceFixture
		{
			get { return m_SurfaceFixture; }
			set { m_SurfaceFixture = value; }
		}

		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "9700145", CategoryOrder=4, DisplayNameId = "9700545_1", DescriptionId = "9700545_2")]
		public FixtureTexts FixtureText
		{
			get { return m_FixtureText; }
			set { m_FixtureText = value; }
		}

		/// <summary>
		/// Starts at 0 like the other ushort fields; it is declared next to its property rather
		/// than with the fields above.
		/// </summary>
		private ushort m_SmartOpenings;

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9701540", CategoryOrder = 5, DisplayNameId = "9700519_1", DescriptionId = "9700519_2")]
		public ushort SmartOpenings
		{
			get { return m_SmartOpenings; }
			set { m_SmartOpenings = value; }
		}

		private ushort m_SpecialShell;
		/// <summary>
		/// Backing store for both Pattern and PatternDormerio; a write through either one is read
		/// back through the other.
		/// </summary>
		private ushort m_Pattern;

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9701546", CategoryOrder = 6, DisplayNameId = "9700519_1", DescriptionId = "9700519_2")]
		public ushort SpecialShell
		{
			get { return m_SpecialShell; }
			set { m_SpecialShell = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9701546", CategoryOrder = 6, DisplayNameId = "9700487_1", DescriptionId = "9700487_2")]
		public ushort Pattern
		{
			get { return m_Pattern; }
			set { m_Pattern = value; }
		}

		/// <summary>
		/// Same stored value as Pattern, widened to int and edited through Converter_Pattern and
		/// Editor_Pattern; it shares PropertyOrder and display ids with Pattern.
		/// </summary>
		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9701546", CategoryOrder = 6, DisplayNameId = "9700487_1", DescriptionId = "9700487_2")]
		[TypeConverter(typeof(Converter_Pattern))]
		[Editor(typeof(Editor_Pattern), typeof(UITypeEditor))]
		public int PatternDormerio
		{
			get { return m_Pattern; }
			// The cast keeps only the low 16 bits in an unchecked context: 70000 is stored as 4464
			// and -1 as 65535, and both getters then return those values.
			set { m_Pattern = (ushort) value; }
		}
		/// <summary>
		/// Created in the constructor, so PatternAttributes and Dimensions start with a default
		/// PatternDimensions instead of null; the PatternAttributes setter can still replace it
		/// with any value.
		/// </summary>
		private PatternDimensions m_PatternDimensions;

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9701546", CategoryOrder = 6, DisplayNameId = "9701598", DescriptionId = "0000000")]
		[TypeConverter(typeof(Converter_PatternDimensions))]
        public PatternDimensions PatternAttributes
		{
			get { return m_PatternDimensions; }
			set { m_PatternDimensions = value; }
		}

		[Browsable(false)]
		public string Dimensions
		{
			get
			{
				return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(PatternDimensions)).ConvertToString(m_PatternDimensions));
			}
			set
			{
				// Unwraps first, then converts, and reassigns m_PatternDimensions, so a reference
				// taken earlier from PatternAttributes stays the previous object unless the
				// converter returns that same instance.
				m_PatternDimensions = (PatternDimensions)TypeDescriptor.GetConverter(typeof(PatternDimensions)).ConvertFromString(Converter_Attribute.fromDormerioString(value));
			}
		}

		public TableCellList()
		{
			m_PatternDimensions = new PatternDimensions();
			
			ResourceManager = Resources.ResourceManager;

			// Read once per instance, so a later change in its result does not alter the commands
			// already registered. If it returns true, Pattern gets the flags (false, true) and
			// PatternDormerio (true, false); if it returns false, the two pairs swap.
			bool bcondition = mallpl.IsDormerioStartDone();

			// Pattern and PatternDormerio edit the same stored value, so each gets the mirror-image
			// flag pair of the other and the grid treats the two entries as alternatives.
			PropertyCommands.Add(new PropertyCommand("Pattern", !bcondition, bcondition));
            PropertyCommands.Add(new PropertyCommand("PatternDormerio", bcondition, !bcondition));

		}
	}
}
