/*
 * Holds the general settings of a table cell as a property-grid object: what the table covers,
 * which layers and sides it includes, text attributes, size limits, a length unit and the order of
 * invisible and visible parts. Two nested converters map the two enums to catalog strings for
 * display. The Contents setter is the only accessor that changes other state: it switches the
 * visibility of the three layer entries through the PropertyCommands the constructor registers, so
 * those commands must exist before Contents is set. TableText is exposed twice, as an object for
 * the grid and as a hidden string form.
 */
using System.Resources;
using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.BeltaNo.KonverterBase;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	public class TableCellGeneral : CellID
	{
		/// <summary>
		/// Maps each SequenceInSection value to a catalog string; both pairs share one resource id
		/// and differ only by the trailing index, 1 and 2.
		/// </summary>
		private class Converter_SequenceInSection : Converter_EnumString
		{
			public Converter_SequenceInSection()
				:
				base(typeof(SequenceInSection))
			{
				const int resId = 9700375;

				addPair(SequenceInSection.sequence_invisible_visible, Resources.getStringCatalog(resId, "unsichtbar, sichtbar", 1));
				addPair(SequenceInSection.sequence_visible_invisible, Resources.getStringCatalog(resId, "sichtbar, unsichtbar", 2));
			}
		}

		[TypeConverter(typeof(Converter_SequenceInSection))]
		public enum SequenceInSection
		{
			sequence_invisible_visible,
			sequence_visible_invisible,
		}

		/// <summary>
		/// Same pattern for TableContents: whole_component takes index 1 and single_layers index 2
		/// under a shared resource id.
		/// </summary>
		private class Converter_TableContents : Converter_EnumString
		{
			public Converter_TableContents()
				:
				base(typeof(TableContents))
			{
				const int resId = 9700293;

				addPair(TableContents.whole_component,	Resources.getStringCatalog(resId, "gesamtes Bauteil", 1));
				addPair(TableContents.single_layers,	Resources.getStringCatalog(resId, "einzelne Schichten", 2));			}
		}

		[TypeConverter(typeof(Converter_TableContents))]
		public enum TableContents
		{
			whole_component,
			single_layers
		}

		private bool m_bLayerOne;
		private bool m_bLayerTwo;
		private bool m_bLayerThree;
		private bool m_bVisibleSide;
		private bool m_bCenterSide;
		private bool m_bInvisibleSide;
		private TableText m_Text;
		private double m_MaxLength;
		private double m_MaxWidth;
		private LayoutCategory.UnitsShort m_LengthUnit;
		private SequenceInSection m_SequenceInSection;
		/// <summary>
		/// Defaults to single_layers, the value under which the Contents setter shows the layer
		/// entries; the constructor never calls that setter, so the initial visibility comes only
		/// from the PropertyCommand arguments.
		/// </summary>
		private TableContents m_TableContents = TableContents.single_layers;

		public TableCellGeneral()
		{
			m_Text = new TableText();

			ResourceManager = Resources.ResourceManager;

			// Each command is registered under the exact property name, and the Contents setter
			// looks them up by these same strings, so a property and its string here must be
			// renamed together.
			PropertyCommands.Add(new PropertyCommand("LayerOne", true, false));
			PropertyCommands.Add(new PropertyCommand("LayerTwo", true, false));
			PropertyCommands.Add(new PropertyCommand("LayerThree", true, false));
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700551", CategoryOrder = 1, DisplayNameId = "9700547_1", DescriptionId = "9700547_2")]
		public TableContents Contents
		{
			get
			{
				return m_TableContents;
			}
			set
			{
				// The value is stored first and visibility derived from it: single_layers shows
				// all three layer entries and whole_component hides them, so the three always
				// change together.
				m_TableContents = value;
				bool showLayers = m_TableContents == TableContents.single_layers;
				PropertyCommands["LayerOne"].Visible = showLayers;
				PropertyCommands["LayerTwo"].Visible = showLayers;
				PropertyCommands["LayerThree"].Visible = showLayers;
			}
		}

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9700548", CategoryOrder = 2, DisplayNameId = "9700378", DescriptionId = "9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool LayerOne
		{
			get { return m_bLayerOne; }
			set { m_bLayerOne = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700548", CategoryOrder = 2, DisplayNameId = "9700379", DescriptionId = "9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool LayerTwo
		{
			get { return m_bLayerTwo; }
			set { m_bLayerTwo = value; }
		}

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9700548", CategoryOrder = 2, DisplayNameId = "9700380", DescriptionId = "9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool LayerThree
		{
			get { return m_bLayerThree; }
			set { m_bLayerThree = value; }
		}

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9700549", CategoryOrder = 3, DisplayNameId = "9700857", DescriptionId = "9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool VisibleSide
		{
			get { return m_bVisibleSide; }
			set { m_bVisibleSide = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700549", CategoryOrder = 3, DisplayNameId = "9700376", DescriptionId = "9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool CenterSide
		{
			get { return m_bCenterSide; }
			set { m_bCenterSide = value; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700549", CategoryOrder = 3, DisplayNameId = "9700858", DescriptionId = "9700482")]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		public bool InvisibleSide
		{
			get { return m_bInvisibleSide; }
			set { m_bInvisibleSide = value; }
		}

		[PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9700432", CategoryOrder = 4, DisplayNameId = "9701593", DescriptionId = "0000000")]
        public TableText TextAttributes
		{
			get
			{
				return m_Text;
			}
			set
			{
				m_Text = value;
			}
		}

		[Browsable(false)]
		public string TextAttr
		{
			get
			{
				return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(TableText)).ConvertToString(m_Text));
			}
			set
			{
				// m_Text is reassigned rather than modified, so a TableText reference taken
				// earlier from TextAttributes stays the previous object unless the converter
				// returns that same instance.
				m_Text = (TableText) TypeDescriptor.GetConverter(typeof(TableText)).ConvertFromString(Converter_Attribute.fromDormerioString(value));
			}
		}

		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId = "9700432", CategoryOrder = 4, DisplayNameId = "9700341_1", DescriptionId = "9700341_2")]
		[TypeConverter(typeof(Fdouble))]
		public double MaxLength
		{
			// No range check: any double, including negative values and NaN, is stored as given.
			get	{ return m_MaxLength; }
			set { m_MaxLength = value; }
		}

		[PropertyOrder(3)]
		[GlobalizedProperty(CategoryId = "9700432", CategoryOrder = 4, DisplayNameId = "9700342_1", DescriptionId = "9700342_2")]
		[TypeConverter(typeof(Fdouble))]
		public double MaxWidth
		{
			get	{ return m_MaxWidth; }
			set { m_MaxWidth = value; }
		}

		[PropertyOrder(4)]
		[GlobalizedProperty(CategoryId = "9700432", CategoryOrder = 4, DisplayNameId = "9700517_1", DescriptionId = "9700517_2")]
		public LayoutCategory.UnitsShort LengthUnit
		{
			// Starts as the UnitsShort value numbered 0, because m_LengthUnit has no initialiser.
			get { return m_LengthUnit; }
			set { m_LengthUnit = value; }
		}

		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId = "9700518", CategoryOrder = 5, DisplayNameId = "9700309_1", DescriptionId = "9700309_12")]
		public SequenceInSection Sequence
		{
			// Starts as sequence_invisible_visible, the enum's zero value, because
			// m_SequenceInSection has no initialiser.
			get { return m_SequenceInSection; }
			set { m_SequenceInSection = value; }
		}
	}
}
