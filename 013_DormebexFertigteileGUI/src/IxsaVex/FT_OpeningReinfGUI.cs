 /*
  * Describes the opening reinforcement settings as an expandable property grid object.
  * PG_OpeningReinf_Data holds an on/off switch and three child objects: horizontal and vertical
  * edge data plus a distance data object. Turning the switch on shows the three children in the
  * grid, and turning it off hides them. BewRandEinf_Data wraps the per-direction data and relabels
  * its one property, choosing its display text id and SVG by the direction it was created with.
  * Both classes register their property commands before anything looks them up by name.
  */
 using System;
using NemReinforcement = Dormebex.SyvoLix;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using Dormebex.UITypeEditors;
using Dormebex.TypeConverters;
using System.ComponentModel.Design;
using System.ComponentModel;
using Dormebex.FertigteileGUI.PG_Data;
using Dormebex.FertigteileGUI.Editors;
using Dormebex.FertigteileGUI.StringTables;

namespace Dormebex.FertigteileGUI.IxsaVex {
//------------------------------------------------------------------------------
	class Expandable_OpeningReinfConverter : ExpandableObjectConverter {
		/// <summary>
		/// Gives the collapsed row of a PG_OpeningReinf_Data an empty text, while the expandable
		/// base still lists its sub-properties.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType) {
			if (destinationType == typeof(string) && value is PG_OpeningReinf_Data) {
				return "";
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}

	/// <summary>
	/// Display names, descriptions and categories for the properties below are looked up by id in
	/// the string table named here.
	/// </summary>
	[Dormebex.PropertyGrid.Attribut.GlobalizedTypeAttribute(BaseName = "IxsaVexStringTable")]
	[System.ComponentModel.TypeConverter(typeof(Expandable_OpeningReinfConverter))]
	public class PG_OpeningReinf_Data : Dormebex.DordaVik.PG_Data.PG_BaseClass {
//------------------------------------------------------------------------------
		#region Private Felder

		private bool m_bGenerateOpeningReinf;
		/// <summary>
		/// Edge data for the horizontal and vertical edges; each is created with its matching
		/// EraTyp in the default constructor.
		/// </summary>
		private BewRandEinf_Data m_BewRandEinf_Data_horizontal;
		private BewRandEinf_Data m_BewRandEinf_Data_vertikal;
		private PG_BewRandAbstd_Data m_BewRandAbstd_Data;

		#endregion

		#region Settings

      [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
      [TypeConverter(typeof(Converter_CheckBox))] 
      [PropertyOrder(0)]
      [GlobalizedPropertyAttribute(CategoryId = "IDS_BEWEHRUNG",
                                   DisplayNameId="IDS_HERSTELLEN",
                                   DescriptionId="IDS_HERSTELLEN_DESC",
                                   CategoryOrder=2)]
		public bool GenerateOpeningReinf {
			get {
				return m_bGenerateOpeningReinf;
			}
			set {
				// Storing first matters because Set_Visibility reads this field to show or hide
				// the three dependent properties.
				m_bGenerateOpeningReinf = value;
				Set_Visibility();
			}
		}

      [PropertyOrder(1)]
      [GlobalizedPropertyAttribute(CategoryId = "IDS_BEWEHRUNG",
                                   DisplayNameId = "IDS_HORIZONTALE_KANTEN",
                                   DescriptionId = "IDS_HORIZONTALE_KANTEN_DESC",
                                   CategoryOrder = 2)]
      [TypeConverter(typeof(StringConverter))]
      [Editor(typeof(Editor_BewRandReinf), typeof(System.Drawing.Design.UITypeEditor))]
		public BewRandEinf_Data BewRandEinf_Data_horizontal {
			get {
				return m_BewRandEinf_Data_horizontal;
			}
			set {
				m_BewRandEinf_Data_horizontal = value;
			}
		}

      [PropertyOrder(2)]
      [TypeConverter(typeof(StringConverter))]
      [Editor(typeof(Editor_BewRandReinf), typeof(System.Drawing.Design.UITypeEditor))]
      [GlobalizedPropertyAttribute(CategoryId = "IDS_BEWEHRUNG",
                                   DisplayNameId = "IDS_VERTIKALE_KANTEN",
                                   DescriptionId = "IDS_VERTIKALE_KANTEN_DESC",
                                   CategoryOrder = 2)]
		public BewRandEinf_Data BewRandEinf_Data_vertikal {
			get {
				return m_BewRandEinf_Data_vertikal;
			}
			set {
				m_BewRandEinf_Data_vertikal = value;
			}
		}

		[PropertyOrder(3)]
      [GlobalizedPropertyAttribute(CategoryId = "IDS_BEWEHRUNG",
                                   DisplayNameId = "IDS_GRENZ_ABSTD",
                                   DescriptionId = "IDS_GRENZ_ABSTD_DESC",
                                   CategoryOrder = 2)]
      public PG_BewRandAbstd_Data BewRandAbstd_Data {
			get {
				return m_BewRandAbstd_Data;
			}
			set {
				m_BewRandAbstd_Data = value;
			}
		}

		#endregion
//------------------------------------------------------------------------------
		#region Constructors

		public PG_OpeningReinf_Data() {
			// Both constructors set the same favorites file extension.
			this.FavoritFileExtension = AllDataBaseClass.WALLMASSIVTRIMDATA_EXT;

			m_bGenerateOpeningReinf = false;
			// The direction passed here decides the label and SVG that
			// BewRandEinf_Data.Set_Attributes applies to its property.
			m_BewRandEinf_Data_horizontal = new BewRandEinf_Data(NemReinforcement.EraTyp.eEra_Hor);
			m_BewRandEinf_Data_vertikal = new BewRandEinf_Data(NemReinforcement.EraTyp.eEra_Vert);
         m_BewRandAbstd_Data = new PG_BewRandAbstd_Data();

			// Commands must be registered before Set_Visibility, which looks them up by property
			// name.
			this.AddPropertyCommands();
			this.Set_Visibility();
	      this.AddValidationCommands();
		}

		/// <summary>
		/// Builds new child objects from the original's children through their copy constructors
		/// instead of sharing the original's references; a null orig_data throws
		/// NullReferenceException on the first field access.
		/// </summary>
		public PG_OpeningReinf_Data(PG_OpeningReinf_Data orig_data) {
			this.FavoritFileExtension = AllDataBaseClass.WALLMASSIVTRIMDATA_EXT;

			// The field is read directly, and the visibility is applied once, after the commands
			// exist.
			m_bGenerateOpeningReinf = orig_data.m_bGenerateOpeningReinf;
			m_BewRandEinf_Data_horizontal = new BewRandEinf_Data(orig_data.BewRandEinf_Data_horizontal);
			m_BewRandEinf_Data_vertikal = new BewRandEinf_Data(orig_data.BewRandEinf_Data_vertikal);
         m_BewRandAbstd_Data = new PG_BewRandAbstd_Data(orig_data.BewRandAbstd_Data);

			this.AddPropertyCommands();
			this.Set_Visibility();
	      this.AddValidationCommands();
		}
		
      #endregion
//------------------------------------------------------------------------------		
      #region Private Methods
      
      private void AddPropertyCommands() {
			this.PropertyCommands.Add(new PropertyCommand("GenerateOpeningReinf", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BewRandEinf_Data_horizontal", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BewRandEinf_Data_vertikal", true, false));
			this.PropertyCommands.Add(new PropertyCommand("BewRandAbstd_Data", true, false));
		}

		/// <summary>
		/// The switch itself always stays visible, and the other three follow it; e.g. after
		/// GenerateOpeningReinf = false only the switch is shown in the grid.
		/// </summary>
		private void Set_Visibility() {
			this.PropertyCommands["GenerateOpeningReinf"].Visible = true;
			this.PropertyCommands["BewRandEinf_Data_horizontal"].Visible = m_bGenerateOpeningReinf;
			this.PropertyCommands["BewRandEinf_Data_vertikal"].Visible = m_bGenerateOpeningReinf;
			this.PropertyCommands["BewRandAbstd_Data"].Visible = m_bGenerateOpeningReinf;
		}
		
		private void AddValidationCommands() {
		}

		#endregion
	}

	//------------------------------------------------------------------------------
   [GlobalizedTypeAttribute(BaseName = "NemNet_Fertigteile_EraStringTable")]
	public class BewRandEinf_Data : AllDataBaseClass {
		/// <summary>
		/// The single browsable child; its display text id and SVG are set per instance in
		/// Set_Attributes.
		/// </summary>
		private PG_BewRandEinf_Data m_PG_BewRandEinf_Data;

      [Browsable(true)]
      [PropertySvg(ActiveSvgFile = "ERA_00")]
      [GlobalizedProperty(DisplayNameId = "IDS_ERA_KARTE_HORIZONTAL")]      
		public PG_BewRandEinf_Data PGBewRandEinf_Data {
			get {
				return m_PG_BewRandEinf_Data;
			}
			set {
				m_PG_BewRandEinf_Data = value;
			}
		}

		public BewRandEinf_Data() : base(){
			m_PG_BewRandEinf_Data = new PG_BewRandEinf_Data();
			
			this.AddPropertyCommands();
         this.Set_Attributes();
		}

		/// <summary>
		/// The typ given here is stored in the wrapped data, and Set_Attributes reads it back as
		/// Typ to choose the label.
		/// </summary>
		public BewRandEinf_Data(NemReinforcement.EraTyp typ) {
			m_PG_BewRandEinf_Data = new PG_BewRandEinf_Data(typ);

         this.AddPropertyCommands();
         this.Set_Attributes();
		}

		/// <summary>
		/// Copies through PG_BewRandEinf_Data's copy constructor, so the copy reads Typ from the
		/// copied data and gets the same label as the original.
		/// </summary>
		public BewRandEinf_Data(BewRandEinf_Data orig_data) {
			m_PG_BewRandEinf_Data = new PG_BewRandEinf_Data(orig_data.PGBewRandEinf_Data);

         this.AddPropertyCommands();
         this.Set_Attributes();
		}

		/// <summary>
		/// Returns an empty text so the row shows no text; the parent declares StringConverter for
		/// these properties, and that converter builds its text from ToString.
		/// </summary>
		public override string ToString() {
			return "";
		}

		private void AddPropertyCommands() {
			this.PropertyCommands.Add(new PropertyCommand("PGBewRandEinf_Data", true, false));
		}

		private void Set_Attributes() {
			// Passing false lets a custom type descriptor take part in the property lookup.
			PropertyDescriptorCollection props = TypeDescriptor.GetProperties(this, false);
			foreach (PropertyDescriptor prop in props) {
            if (prop.Name == "PGBewRandEinf_Data"){
					// Horizontal data keeps IDS_ERA_KARTE_HORIZONTAL, and any other Typ, such as
					// eEra_Vert, gets IDS_ERA_KARTE_VERTIKAL in place of the declared attribute
					// value.
					GlobalizedPropertyAttribute.SetAttributes(prop.Attributes, m_PG_BewRandEinf_Data.Typ.Equals(NemReinforcement.EraTyp.eEra_Hor) ? "IDS_ERA_KARTE_HORIZONTAL" : "IDS_ERA_KARTE_VERTIKAL", null, null);
               // The SVG follows the same test: ERA_00 for eEra_Hor and ERA_01 otherwise.
               PropertySvgAttribute.SetAttributes(prop.Attributes, m_PG_BewRandEinf_Data.Typ.Equals(NemReinforcement.EraTyp.eEra_Hor) ? "ERA_00" : "ERA_01", null, true);
				}
			}
		}
	}
//------------------------------------------------------------------------------
}
