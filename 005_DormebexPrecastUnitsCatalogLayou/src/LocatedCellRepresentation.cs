/*
 * Holds display options for a located cell, shown in the property grid in two categories:
 * reinforcement and fixtures (Anschlussmittel). Each category has checkboxes for the visible side,
 * the center and the invisible side, plus one choice list. The constructor ties the object to an
 * SVG command passed in by the caller. It also registers a command for the StirrupShapes property,
 * which OnChangeViewDirection later shows or hides. All flags start off, StirrupShapes starts at
 * allways and FixtureRepresentation starts at exact.
 */
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using System.Windows.Forms;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	public class LocatedCellRepresentation : LocatedCell
	{
		/// <summary>
		/// OnChangeViewDirection looks up the StirrupShapes command by this exact name, so it must
		/// be registered here. The drawing passed in, for example a LocatedCellProjection, is added
		/// to SvgCommands.
		/// </summary>
		public LocatedCellRepresentation(Dormebex.PropertyGrid.Commands.ISvgCommand drawing)
		{
			this.PropertyCommands.Add(new Dormebex.PropertyGrid.Commands.PropertyCommand("StirrupShapes", true, false));
			this.SvgCommands.Add(drawing);
		}

		#region Reinforcement

		bool m_bReinforcementVisible = false;

		/// <summary>
		/// The three reinforcement flags use the same display name ids as the three fixture flags.
		/// Their category id and PropertyOrder keep them apart and in order 1 to 3.
		/// </summary>
		[GlobalizedPropertyAttribute(DisplayNameId = "9700857", CategoryId = "9700210", CategoryOrder = 1, DescriptionId = "9700482")]
		[Editor(typeof(UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[PropertyOrderAttribute(1)]
		public bool ReinforcementVisibleSide
		{
			get { return this.m_bReinforcementVisible; }
			set { this.m_bReinforcementVisible = value; }
		}

		bool m_bReinforcementCenter = false;

		[GlobalizedPropertyAttribute(DisplayNameId = "9700376", CategoryId = "9700210", CategoryOrder = 1, DescriptionId = "9700482")]
		[Editor(typeof(UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[PropertyOrderAttribute(2)]
		public bool ReinforcementCenter
		{
			get { return this.m_bReinforcementCenter; }
			set { this.m_bReinforcementCenter = value; }
		}

		bool m_bReinforcementInvisible = false;

		[GlobalizedPropertyAttribute(DisplayNameId = "9700858", CategoryId = "9700210", CategoryOrder = 1, DescriptionId = "9700482")]
		[Editor(typeof(UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[PropertyOrderAttribute(3)]
		public bool ReinforcementInvisibleSide
		{
			get { return this.m_bReinforcementInvisible; }
			set { this.m_bReinforcementInvisible = value; }
		}


		/// <summary>
		/// Shown through Converter_ViewStirrupShapes with catalog texts from id 9700308.
		/// </summary>
		[TypeConverter(typeof(Converter_ViewStirrupShapes))]
        public enum ViewStirrupShapes
		{
			allways,
			the_cross_section_is_visible
		}


		private class Converter_ViewStirrupShapes : TypeConverters.Converter_EnumString
		{
			public Converter_ViewStirrupShapes()
				: base(typeof(ViewStirrupShapes))
			{
				int textId = 9700308;
				this.addPair(ViewStirrupShapes.allways, Resources.getStringCatalog(textId, "immer", 1));
				this.addPair(ViewStirrupShapes.the_cross_section_is_visible, Resources.getStringCatalog(textId, "nur wenn Querschnitt sichtbar", 2));
			}
		}

		ViewStirrupShapes m_StirrupShapes = ViewStirrupShapes.allways;

		
		/// <summary>
		/// This property has no Editor or TypeConverter attribute, so the grid uses the converter
		/// attached to the ViewStirrupShapes enum.
		/// </summary>
		[GlobalizedPropertyAttribute(DisplayNameId = "9701374", CategoryId = "9700210", CategoryOrder = 1, DescriptionId = "9700482")]
		[PropertyOrderAttribute(4)]
		public ViewStirrupShapes StirrupShapes
		{
			get { return this.m_StirrupShapes; }
			set { this.m_StirrupShapes = value; }
		}
		#endregion

		#region Anschlussmittel

		bool m_bFixturesVisible = false;

		[GlobalizedPropertyAttribute(DisplayNameId = "9700857", CategoryId = "9700145", CategoryOrder = 2, DescriptionId = "9700482")]
		[Editor(typeof(UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[PropertyOrderAttribute(1)]
		public bool FixturesVisibleSide
		{
			get { return this.m_bFixturesVisible; }
			set { this.m_bFixturesVisible = value; }
		}

		bool m_bFixturesCenter = false;

		[GlobalizedPropertyAttribute(DisplayNameId = "9700376", CategoryId = "9700145", CategoryOrder = 2, DescriptionId = "9700482")]
		[Editor(typeof(UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[PropertyOrderAttribute(2)]
		public bool FixturesCenter
		{
			get { return this.m_bFixturesCenter; }
			set { this.m_bFixturesCenter = value; }
		}

		bool m_bFixturesInvisible = false;

		[GlobalizedPropertyAttribute(DisplayNameId = "9700858", CategoryId = "9700145", CategoryOrder = 2, DescriptionId = "9700482")]
		[Editor(typeof(UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(TypeConverters.Converter_CheckBox))]
		[PropertyOrderAttribute(3)]
		public bool FixturesInvisibleSide
		{
			get { return this.m_bFixturesInvisible; }
			set { this.m_bFixturesInvisible = value; }
		}

		/// <summary>
		/// The enum comes from LocatedCell. This property is listed fourth in the fixtures
		/// category.
		/// </summary>
		LocatedCell.Representation m_FixtureRepresentation = Representation.exact;

		[GlobalizedPropertyAttribute(DisplayNameId = "9700481_1", DescriptionId = "9700481_2", CategoryId = "9700145", CategoryOrder = 2)]
		[PropertyOrderAttribute(4)]
		public LocatedCell.Representation FixtureRepresentation
		{
			get { return this.m_FixtureRepresentation; }
			set { this.m_FixtureRepresentation = value; }
		}
		#endregion

		/// <summary>
		/// Hides the StirrupShapes row while the main direction is selected and shows it otherwise.
		/// The indexer relies on the command added in the constructor.
		/// </summary>
		internal void OnChangeViewDirection(bool bMainDirectionSelected)
		{
			this.PropertyCommands["StirrupShapes"].Visible = !bMainDirectionSelected;
		}
	} // class
} // namespace
