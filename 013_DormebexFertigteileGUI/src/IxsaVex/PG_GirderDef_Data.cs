/*
 * Describes lattice girder settings for editing in a property grid. PG_GirderDef_Data keeps nine
 * private values, each exposed through a property whose attributes choose the editor, converter,
 * resource string ids and display order. Both constructors first set defaults, then register one
 * PropertyCommand per property, compute visibility and add range checks, in that order because
 * visibility looks the commands up by name. Changing TraeAbstArt re-runs SetVisibility, which
 * shows TraeAbstand and TraeRandAbstand only for the distribution modes that use them.
 * Expandable_GirderDefConverter blanks the collapsed text of a PG_GirderDef_Data, while ToString
 * yields the display text of GitTrHoeVar.
 */
using System;
using System.ComponentModel;

using Dormebex.TypeConverters;
using Dormebex.TypeConverters.FertCatalog;
using Dormebex.PropertyGridUITypeEditors;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Units;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Interfaces;
using Dormebex.FertigteileGUI.Converters;

// Added for Converters:
using Dormebex.UITypeEditors;
using System.Drawing.Design;

namespace Dormebex.FertigteileGUI.IxsaVex
{
	/// <summary>
	/// For a PG_GirderDef_Data converted to string it returns an empty string, so a parent row
	/// shows no summary; every other case goes to ExpandableObjectConverter, which exposes the
	/// object's properties as child rows.
	/// </summary>
	internal class Expandable_GirderDefConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(System.String) && value is PG_GirderDef_Data)
			{
				PG_GirderDef_Data data = (PG_GirderDef_Data)value;
				
				return "";
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}

	[GlobalizedType(BaseName = "IxsaVexStringTable", Properties_Sort = false)]
	public class PG_GirderDef_Data : PG_BaseClass
	{
		/// <summary>
		/// Unsigned value edited through Converter_Gittertraeger; it starts at 0 and gets no range
		/// check in AddValidationCommands.
		/// </summary>
		private uint					m_LatticeGirderCatAddress;

		/// <summary>
		/// Both shortenings are range-checked from 0.0 to 100000.0 and are shown with three decimal
		/// places.
		/// </summary>
		private double					m_fLatticeGirderShorteningOfBottom;
		private double					m_fLatticeGirderShorteningOfTop;

		private bool					m_bTraeTraegt;
		/// <summary>
		/// Distribution mode, and the only field whose setter recomputes visibility, because it
		/// decides whether the TraeAbstand and TraeRandAbstand rows appear.
		/// </summary>
		private NmTragerVerteilung		m_iTraeAbstArt;
		private double					m_fBisBre1Trae;
		private double					m_fTraeAbstand;
		private double					m_fTraeRandAbstand;

		/// <summary>
		/// Supplies the text that ToString returns.
		/// </summary>
		private NmTragerErmittlung		m_GitTrHoeVar;

		// -------------------------------------
		// Interfaces:
		// -------------------------------------
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_Gittertraeger))]
		[PropertyGrResourcesType(GrResourcesType.st_ProductCatFahnen)]
		[PropertyOrder((int)0)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER", DescriptionId = "IDS_SCHALE_GITTER_DESC", CategoryOrder = 1)]
		public uint LatticeGirderCatAddress
		{
			get { return m_LatticeGirderCatAddress; }
			set { m_LatticeGirderCatAddress = value; }
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[PropertyGrResourcesType(GrResourcesType.st_Besonderheiten)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyOrder((int)1)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_VERKURZ_UNTEN", DescriptionId = "IDS_SCHALE_GITTER_VERKURZ_UNTEN_DESC", CategoryOrder = 1)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public double LatticeGirderShorteningOfBottom
		{
			get { return m_fLatticeGirderShorteningOfBottom; }
			set { m_fLatticeGirderShorteningOfBottom = value; }
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[PropertyGrResourcesType(GrResourcesType.st_Bemerkungen)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyOrder((int)2)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_VERKURZ_OBEN", DescriptionId = "IDS_SCHALE_GITTER_VERKURZ_OBEN_DESC", CategoryOrder = 1)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public double LatticeGirderShorteningOfTop
		{
			get { return m_fLatticeGirderShorteningOfTop; }
			set { m_fLatticeGirderShorteningOfTop = value; }
		}

		[PropertyOrder((int)3)]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[TypeConverter(typeof(Converter_CheckBox))]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_BERUECKSICH", DescriptionId = "IDS_SCHALE_GITTER_BERUECKSICH_DESC", CategoryOrder = 1)]
		public bool TraeTraegt
		{
			get { return m_bTraeTraegt; }
			set { m_bTraeTraegt = value; }
		}

		[PropertyOrder((int)4)]
		[TypeConverter(typeof(Converter_Dimension))]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[PropertyGrResourcesType(GrResourcesType.st_Sortenname)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_ELEM_BREITE", DescriptionId = "IDS_SCHALE_GITTER_ELEM_BREITE_DESC", CategoryOrder = 1)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public double BisBre1Trae
		{
			get { return m_fBisBre1Trae; }
			set { m_fBisBre1Trae = value; }
		}

		[PropertyOrder((int)5)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[PropertyGrResourcesType(GrResourcesType.st_EigeneDateien)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_VERTEILEN", DescriptionId = "IDS_SCHALE_GITTER_VERTEILEN_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(NmTraegerVerteilungStr))]
		public NmTragerVerteilung TraeAbstArt
		{
			get { return m_iTraeAbstArt; }
			// SetVisibility runs at once, so the TraeAbstand and TraeRandAbstand rows follow the
			// new choice; the other setters only store their value.
			set { m_iTraeAbstArt = value; SetVisibility(); }
		}

		[PropertyOrder((int)6)]
		[TypeConverter(typeof(Converter_Dimension))]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[PropertyGrResourcesType(GrResourcesType.st_UserPrefs)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_ABSTD_FIX", DescriptionId = "IDS_SCHALE_GITTER_ABSTD_FIX_DESC", CategoryOrder = 1)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public double TraeAbstand
		{
			get { return m_fTraeAbstand; }
			set { m_fTraeAbstand = value; }
		}

		[PropertyOrder((int)7)]
		[TypeConverter(typeof(Converter_Dimension))]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[PropertyGrResourcesType(GrResourcesType.st_Netzrichtung)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_RAND_ABSTD_FIX", DescriptionId = "IDS_SCHALE_GITTER_RAND_ABSTD_FIX_DESC", CategoryOrder = 1)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public double TraeRandAbstand
		{
			get { return m_fTraeRandAbstand; }
			set { m_fTraeRandAbstand = value; }
		}

		[PropertyOrder((int)8)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		[PropertyGrResourcesType(GrResourcesType.st_BestellBezeichnung)]
		[GlobalizedProperty(CategoryId = "IDS_SCHALE_GITTER", DisplayNameId = "IDS_SCHALE_GITTER_ERMITTLUNG", DescriptionId = "IDS_SCHALE_GITTER_ERMITTLUNG_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(NmTragerErmittlungStr))]
		public NmTragerErmittlung GitTrHoeVar
		{
			get { return m_GitTrHoeVar; }
			set { m_GitTrHoeVar = value; }
		}

		public PG_GirderDef_Data()
		{
			m_LatticeGirderCatAddress			= (uint)0;

			m_fLatticeGirderShorteningOfBottom	= (double)0.0;
			m_fLatticeGirderShorteningOfTop		= (double)0.0;

			m_bTraeTraegt						= false;
			// With lt_Werksdaten as the starting mode, SetVisibility hides both TraeAbstand and
			// TraeRandAbstand, since neither of its conditions matches.
			m_iTraeAbstArt						= NmTragerVerteilung.lt_Werksdaten;
			m_fBisBre1Trae						= (double)0.0;
			m_fTraeAbstand						= (double)0.0;
			m_fTraeRandAbstand					= (double)0.0;

			m_GitTrHoeVar						= NmTragerErmittlung.Variante_1;

			// Order matters: SetVisibility indexes PropertyCommands by property name, so the
			// entries have to be registered before their Visible flags are set.
			AddPropertyCommands();
			SetVisibility();
			AddValidationCommands();
		}

		/// <summary>
		/// ": this()" first runs the default constructor, then each field is overwritten from
		/// pg_Data; a null pg_Data throws NullReferenceException on the first property read.
		/// </summary>
		public PG_GirderDef_Data(PG_GirderDef_Data pg_Data)
			: this()
		{
			m_LatticeGirderCatAddress			= pg_Data.LatticeGirderCatAddress;

			m_fLatticeGirderShorteningOfBottom	= pg_Data.LatticeGirderShorteningOfBottom;
			m_fLatticeGirderShorteningOfTop		= pg_Data.LatticeGirderShorteningOfTop;

			m_bTraeTraegt						= pg_Data.TraeTraegt;
			// Assigning the field directly bypasses the TraeAbstArt setter, so visibility still
			// reflects the default mode until the SetVisibility call below.
			m_iTraeAbstArt						= pg_Data.TraeAbstArt;
			m_fBisBre1Trae						= pg_Data.BisBre1Trae;
			m_fTraeAbstand						= pg_Data.TraeAbstand;
			m_fTraeRandAbstand					= pg_Data.TraeRandAbstand;
			m_GitTrHoeVar						= pg_Data.GitTrHoeVar;

			AddPropertyCommands();
			// Recomputes visibility for the copied mode; for example, a copied Abstd_fix shows
			// TraeAbstand and keeps TraeRandAbstand hidden.
			SetVisibility();
			AddValidationCommands();
		}

		/// <summary>
		/// Lets the object appear as the text of its GitTrHoeVar value, produced by a new
		/// NmTragerErmittlungStr converter on each call.
		/// </summary>
		public override string ToString()
		{
			NmTragerErmittlungStr conv = new NmTragerErmittlungStr();
			return conv.ConvertToString(this.GitTrHoeVar);
		}

		/// <summary>
		/// The command keys repeat the property names as strings, and SetVisibility uses the same
		/// strings, so renaming a property needs the matching string changed in both places.
		/// </summary>
		private void AddPropertyCommands()
		{
			// PropertyCommands
			PropertyCommands.Add(new PropertyCommand("LatticeGirderCatAddress", true, false));

			PropertyCommands.Add(new PropertyCommand("LatticeGirderShorteningOfBottom", true, false));
			PropertyCommands.Add(new PropertyCommand("LatticeGirderShorteningOfTop", true, false));

			PropertyCommands.Add(new PropertyCommand("TraeTraegt", true, false));
			PropertyCommands.Add(new PropertyCommand("TraeAbstArt", true, false));

			PropertyCommands.Add(new PropertyCommand("BisBre1Trae", true, false));

			PropertyCommands.Add(new PropertyCommand("TraeAbstand", true, false));
			PropertyCommands.Add(new PropertyCommand("TraeRandAbstand", true, false));

			PropertyCommands.Add(new PropertyCommand("GitTrHoeVar", true, false));
		}

		/// <summary>
		/// Every row other than TraeAbstand and TraeRandAbstand is set visible unconditionally.
		/// </summary>
		private void SetVisibility()
		{
			PropertyCommands["LatticeGirderCatAddress"].Visible = true;

			PropertyCommands["LatticeGirderShorteningOfBottom"].Visible = true;
			PropertyCommands["LatticeGirderShorteningOfTop"].Visible = true;

			PropertyCommands["TraeTraegt"].Visible = true;
			PropertyCommands["TraeAbstArt"].Visible = true;

			PropertyCommands["BisBre1Trae"].Visible = true;

			// Worked cases: Abstd_fix shows only TraeAbstand, RandAbstd_fix shows only
			// TraeRandAbstand, Abstd_RandAbstd_fix shows both, and any other mode, such as
			// lt_Werksdaten, hides both.
			if ((m_iTraeAbstArt == NmTragerVerteilung.Abstd_fix) ||
				(m_iTraeAbstArt == NmTragerVerteilung.Abstd_RandAbstd_fix))
				PropertyCommands["TraeAbstand"].Visible = true;
			else
				PropertyCommands["TraeAbstand"].Visible = false;

			if ((m_iTraeAbstArt == NmTragerVerteilung.RandAbstd_fix) ||
				(m_iTraeAbstArt == NmTragerVerteilung.Abstd_RandAbstd_fix))
				PropertyCommands["TraeRandAbstand"].Visible = true;
			else
				PropertyCommands["TraeRandAbstand"].Visible = false;

			PropertyCommands["GitTrHoeVar"].Visible = true;
		}

		/// <summary>
		/// Adds 0.0 to 100000.0 range checks for the five double properties; the uint, bool and
		/// enum properties get none.
		/// </summary>
		private void AddValidationCommands()
		{
			PropertyValidationCommands.Add(new PropertyValidationCommand("LatticeGirderShorteningOfBottom", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("LatticeGirderShorteningOfTop", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("BisBre1Trae", 0.0, 100000.0));

			PropertyValidationCommands.Add(new PropertyValidationCommand("TraeAbstand", 0.0, 100000.0));
			PropertyValidationCommands.Add(new PropertyValidationCommand("TraeRandAbstand", 0.0, 100000.0));
		}

	}
}
