/*
 * Holds the geometry inputs of a property-grid page: two text entries and five numeric values,
 * each exposed as a property whose attributes set its row order, category, localized texts,
 * converter, editor and SVG link. The constructor fills in default values, registers the string
 * table, adds property commands and editor buttons, then calls SetVisibility. SetDataStringTable
 * has to run before AddPropertyCommands, because that method reads its button tooltips from
 * base.DataStringTable. Each property reads and writes its own backing field directly, so the grid
 * and any caller share the same state.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.Constants;
using Dormebex.GrTypes;
using Dormebex.Interfaces;
using Dormebex.NemCore.Enumerations;
using Dormebex.DordaVik.Const;
using Dormebex.DordaVik.Enumerations;
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Enumerations;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Commands.EventArguments;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using System.Reflection;
namespace Dormebex.QualeTraDlg.RVerlegung_Modif
{
	[GlobalizedTypeAttribute(BaseName = "NP_RVerlegung_StringTable")]
	public class RVerlModif_Geometry : PG_BaseClass
	{

		#region Member_Variable

		/// <summary>
		/// Backing field for AussparungNeu; starts as string.Empty, not null.
		/// </summary>
		private string m_sAusspNeu;

		private string m_sAusspLoeschen;

		/// <summary>
		/// Backing fields for the five numeric properties; their defaults are set in the
		/// constructor.
		/// </summary>
		private double m_dAuflagerTiefe;

		private double m_dLagentiefe;

		private double m_dBautDicke;

		private double m_dBetonDeckOben;

		private double m_dBetonDeckUnten;

		#endregion


		#region Property
		/// <summary>
		/// PropertyOrder puts this row first, and CategoryOrder=1 puts it in the first category
		/// together with AussparungLoeschen and AuflagerTiefe.
		/// </summary>
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(0)]
		[PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_GEOMETRIE_1")]
		[GlobalizedProperty(CategoryId="IDS_VERL_MODI_POLDEF_ATTRIBUTE", DescriptionId="IDS_VERL_MODI_POLDEF_AUSP_NEU_DESC", DisplayNameId="IDS_VERL_MODI_POLDEF_AUSP_NEU", CategoryOrder=1)]
		[PropertyGrResourcesType(GrResourcesType.Verlegung_RBewehrung_Modifikation_003_Moe)]
		[TypeConverter(typeof(Converter_StringEmpty))]
		public string AussparungNeu
		{
			get { return m_sAusspNeu; }
			// Stores the value as given; no check is made here.
			set { m_sAusspNeu = value; } 
		}


		/// <summary>
		/// Unlike the five numeric properties, the two text rows link to the SVG file without an
		/// SvgId, so no single element of the drawing is tied to them.
		/// </summary>
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(1)]
		[GlobalizedProperty(CategoryId="IDS_VERL_MODI_POLDEF_ATTRIBUTE", DescriptionId="IDS_VERL_MODI_POLDEF_AUSP_LOE_DESC", DisplayNameId="IDS_VERL_MODI_POLDEF_AUSP_LOE", CategoryOrder=1)]
		[PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_GEOMETRIE_1")]
		[PropertyGrResourcesType(GrResourcesType.Verlegung_RBewehrung_Modifikation_003_Loe)]
		[TypeConverter(typeof(Converter_StringEmpty))]
		public string AussparungLoeschen
		{
			get { return m_sAusspLoeschen; }
			set { m_sAusspLoeschen = value; } 
		}

		/// <summary>
		/// Formats through the standard DoubleConverter and has no PropertyDecPlaces attribute,
		/// whereas the four values after it use three decimal places and custom converters.
		/// </summary>
		[TypeConverter(typeof(DoubleConverter))]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(2)]
		[GlobalizedProperty(CategoryId="IDS_VERL_MODI_POLDEF_ATTRIBUTE", DescriptionId="IDS_VERL_MODI_POLDEF_AUFLTIEF_DESC", DisplayNameId="IDS_VERL_MODI_POLDEF_AUFLTIEF", CategoryOrder=1)]
		[PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_GEOMETRIE_1", SvgId = "VMGM1", SvgEditable = true)]
		[PropertyGrResourcesType(GrResourcesType.Verlegung_RBewehrung_Modifikation_002_Ausf)]
		public double AuflagerTiefe
		{
			get { return m_dAuflagerTiefe; }
			set { m_dAuflagerTiefe = value; }
		}



		/// <summary>
		/// Opens the second category (CategoryOrder=2), which holds this value, BauteilDicke and
		/// both cover values.
		/// </summary>
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(3)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLLAGE_ATTRIBUTE", DescriptionId="IDS_VERL_MODI_VERLLAGE_LANG_DESC", DisplayNameId="IDS_VERL_MODI_VERLLAGE_LANG", CategoryOrder=2)]
		[PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_GEOMETRIE_1", SvgId = "VMGM2", SvgEditable = true)]
		[PropertyGrResourcesType(GrResourcesType.Verlegung_RBewehrung_Modifikation_004_Ver)]
		[TypeConverter(typeof(Converter_Dimension))]
		public double Lagentiefe
		{
			get { return m_dLagentiefe; }
			set { m_dLagentiefe = value; }
		}

		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyOrder(4)]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[GlobalizedProperty(CategoryId = "IDS_VERL_MODI_VERLLAGE_ATTRIBUTE", DescriptionId = "IDS_VERL_MODI_VERLLAGE_DICKE_DESC", DisplayNameId = "IDS_VERL_MODI_VERLLAGE_DICKE", CategoryOrder = 2)]
		[PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_GEOMETRIE_1", SvgId = "VMGM3", SvgEditable = true)]
		[PropertyGrResourcesType(GrResourcesType.Verlegung_RBewehrung_Modifikation_005_Dic)]
		[TypeConverter(typeof(Converter_Dimension))]
		public double BauteilDicke
		{
			get { return m_dBautDicke; }
			set { m_dBautDicke = value; }
		}

		[TypeConverter(typeof(BetondeckungConverter))]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[PropertyOrder(5)]
		[GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLLAGE_ATTRIBUTE", DescriptionId="IDS_VERL_MODI_VERLLAGE_DECKO_DESC", DisplayNameId="IDS_VERL_MODI_VERLLAGE_DECKO", CategoryOrder=2)]
		[PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_GEOMETRIE_1", SvgId = "VMGM4", SvgEditable = true)]
		[PropertyGrResourcesType(GrResourcesType.Verlegung_RBewehrung_Modifikation_006_Deo)]		
		public double BetonDeckungOben
		{
			get { return m_dBetonDeckOben; }
			set { m_dBetonDeckOben = value; }
		}

		[TypeConverter(typeof(BetondeckungConverter))]
		[Editor(typeof(Editor_PaintBitmap), typeof(System.Drawing.Design.UITypeEditor))]
		[PropertyDecPlacesAttribute(DecimalPlaces = 3)]
		[PropertyOrder(6)]
		[GlobalizedProperty(CategoryId="IDS_VERL_MODI_VERLLAGE_ATTRIBUTE", DescriptionId="IDS_VERL_MODI_VERLLAGE_DECKU_DESC", DisplayNameId="IDS_VERL_MODI_VERLLAGE_DECKU", CategoryOrder=2)]
		[PropertySvg(ActiveSvgFile = "VERLEGUNG_MODI_GEOMETRIE_1", SvgId = "VMGM5", SvgEditable = true)]
		[PropertyGrResourcesType(GrResourcesType.Verlegung_RBewehrung_Modifikation_007_Deu)]
		public double BetonDeckungUnten
		{
			get { return m_dBetonDeckUnten; }
			set { m_dBetonDeckUnten = value; }
		}
		#endregion


		#region Constructor
		public RVerlModif_Geometry()
		{
            this.m_sAusspNeu = string.Empty;
            this.m_sAusspLoeschen = string.Empty;
			// Defaults: AuflagerTiefe 200.0, Lagentiefe 0.0, BauteilDicke 200.0, and 50.0 for each
			// cover value.
			this.m_dAuflagerTiefe = 200.0;
			this.m_dLagentiefe = 0.0;
			this.m_dBautDicke = 200.0;
			this.m_dBetonDeckOben = 50.0;
			this.m_dBetonDeckUnten = 50.0;

			// Runs before AddPropertyCommands, which reads its tooltip texts from
			// base.DataStringTable.
			base.SetDataStringTable(this, System.Reflection.Assembly.GetExecutingAssembly());
			AddPropertyCommands();
			SetVisibility();
		}

		#endregion
		
		#region Methoden
		/// <summary>
		/// Registers one PropertyCommand for each of the seven properties, all with the flags
		/// (true, false), and adds an editor button to the first three rows only.
		/// </summary>
		private void AddPropertyCommands()
		{

			// Properties are named here by string literal, so each string has to be changed
			// whenever the matching property is renamed.
			base.PropertyCommands.Add(new PropertyCommand("AussparungNeu", true, false));
			base.PropertyCommands.Add(new PropertyCommand("AussparungLoeschen", true, false));
			base.PropertyCommands.Add(new PropertyCommand("AuflagerTiefe", true, false));
			base.PropertyCommands.Add(new PropertyCommand("Lagentiefe", true, false));
			base.PropertyCommands.Add(new PropertyCommand("BauteilDicke", true, false));
			base.PropertyCommands.Add(new PropertyCommand("BetonDeckungOben", true, false));
			base.PropertyCommands.Add(new PropertyCommand("BetonDeckungUnten", true, false));
			




			#region AussparungAnzeigen

			// An editor command for the AussparungNeu row. Its button is added below with id 7,
			// this class's handler and a localized tooltip.
			UITypeEditorExCommand commandMember2_AussparungNeu = new UITypeEditorExCommand("AussparungNeu");


			// sToolTip is reused for all three buttons and reassigned before each AddButton call;
			// the keys IDS_VERL_MODI_TOOLT_008, 009 and 010 map to the three rows in order.
			string sToolTip = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_008");

			commandMember2_AussparungNeu.AddButton(7, new Delegates.Property_Edit(EventsButton_AussparungNeu), sToolTip);


			// The command takes effect only once it is added to base.UITypeEditorExCommands; the
			// other two blocks follow the same pattern.
			base.UITypeEditorExCommands.Add(commandMember2_AussparungNeu);
			#endregion


			#region AussparungLoeschen

			UITypeEditorExCommand commandMember2_AussparungLoeschen = new UITypeEditorExCommand("AussparungLoeschen");

			sToolTip = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_009");

			commandMember2_AussparungLoeschen.AddButton(7, new Delegates.Property_Edit(EventsButton_AussparungLoeschen), sToolTip);


			base.UITypeEditorExCommands.Add(commandMember2_AussparungLoeschen);
			#endregion

			#region AuflagerTiefe

			UITypeEditorExCommand commandMember2_Auflagertiefe = new UITypeEditorExCommand("AuflagerTiefe");

			sToolTip = base.DataStringTable.GetString("IDS_VERL_MODI_TOOLT_010");

			commandMember2_Auflagertiefe.AddButton(7, new Delegates.Property_Edit(EventsButton_AuflagerTiefe), sToolTip);

			base.UITypeEditorExCommands.Add(commandMember2_Auflagertiefe);
			#endregion
		}

		/// <summary>
		/// Wired as the Property_Edit callback of the AussparungNeu row's button in
		/// AddPropertyCommands.
		/// </summary>
		private void EventsButton_AussparungNeu(object sender, EventArgs e)
		{			
		}

		/// <summary>
		/// Wired as the Property_Edit callback of the AussparungLoeschen row's button.
		/// </summary>
		private void EventsButton_AussparungLoeschen(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Wired as the Property_Edit callback of the AuflagerTiefe row's button.
		/// </summary>
		private void EventsButton_AuflagerTiefe(object sender, EventArgs e)
		{
		}

		/// <summary>
		/// Overrides the base-class hook of the same name.
		/// </summary>
		public override void InitPictureInActiveGraphic()
		{
		}

		/// <summary>
		/// Called last in the constructor, after all commands are registered.
		/// </summary>
		private void SetVisibility()
		{


		}

		#endregion
    }
}
