/*
 * Property grid component for a six-edged foundation, holding two widths, three heights and a pile
 * collection. The five dimension properties read and write a Fund6Edges_Data instance. Each setter
 * stores the value, may lock the matching property command, raises OnPropertyGridViewRefresh and
 * then sends an update that requests object creation, new dimensions and a geometry change. The
 * setters look up property commands by name, and both constructors add those entries through
 * AddBtnForProperty. After deserialization, UpdateAfterDeserialize gives the pile collection the
 * same configuration that the constructors pass in.
 */
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

using Dormebex.Modelierer.StringTables;
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix.Editors;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Events;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Pfahle;
using Dormebex.Dimension;
using Dormebex.SyvoLix.Converters;
using Dormebex.Collection;
using Dormebex.TypeEditors;
using Dormebex.PropertyGrid.Attribut;
using NP_Utilities;


namespace Dormebex.Modelierer.PG_Data
{
	[GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
	public class Foundation6EdgesBauteil : BauteilBase
	{
		/// <summary>
		/// Raised by each dimension setter so the grid can redraw; it is null when nothing has
		/// subscribed, hence the check before each call.
		/// </summary>
		public override event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;

		/// <summary>
		/// Dimension store behind B, B1, H, H1 and H2.
		/// </summary>
		private Fund6Edges_Data m_cs;
		/// <summary>
		/// Pile collection exposed as Pfahle; its setter replaces it as a whole.
		/// </summary>
		private Pile_Data m_pils;

		public Foundation6EdgesBauteil()
			: base()
		{
			// Default sizes in constructor order width, width1, height, height1, height2, giving
			// B=3000, B1=2000, H=2000, H1=500 and H2=1000.
			m_cs = new Fund6Edges_Data(3000.0, 2000.0, 2000.0, 500.0, 1000.0);
			// The arguments set the collection's element type, configuration paths, editor title
			// and string table; UpdateAfterDeserialize repeats the same values.
			m_pils = new Pile_Data(typeof(Pile), "Config.Net\\NPModelierer", "\\Pfahle_Config.xml", "NPModelierer\\Pile", ModeliererStringTbl.GetString("IDS_PFAHLE_KOLLEKT_EDIT"),
							ModeliererStringTbl.Modelierer_StrTable, true);
			AddBtnForProperty();
		}
		
		public Foundation6EdgesBauteil(Foundation6EdgesBauteil orig)
		{
			// Copies the five dimensions from orig into a new Fund6Edges_Data, so later edits
			// don't reach orig; the pile collection is built from the configuration rather than
			// taken from orig.m_pils.
			m_cs = new Fund6Edges_Data(orig.m_cs.m_cc_width, orig.m_cs.m_cc_width1, orig.m_cs.m_cc_height, orig.m_cs.m_cc_height1, orig.m_cs.m_cc_height2);
			m_pils = new Pile_Data(typeof(Pile), "Config.Net\\NPModelierer", "\\Pfahle_Config.xml", "NPModelierer\\Pile", ModeliererStringTbl.GetString("IDS_PFAHLE_KOLLEKT_EDIT"),
							ModeliererStringTbl.Modelierer_StrTable, true);
			// Registers the commands that the setters look up by property name.
			AddBtnForProperty();
		}
		#region Foundation Eigenschaften
		//Breite
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND6EDGES_BREITE_1", DescriptionId = "IDS_VAL_QS_FUND6EDGES_BREITE_1_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(SvgId = "S1", SvgEditable = true)]
		[PropertyOrder(1100)]
		[Browsable(true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public double B
		{
			// When InputType is NP_SelectArchObject, setting the value marks this property's
			// command read-only.
			get { return (m_cs.m_cc_width); }
			set
			{
				m_cs.m_cc_width = value;
				if (InputType == InputFunctionType.NP_SelectArchObject)
					PropertyCommands["B"].ReadOnly = true;
				if (OnPropertyGridViewRefresh !=null)
					OnPropertyGridViewRefresh();
				// The update flags request object creation, new dimensions and a geometry change;
				// the grid refresh has already fired before this update is sent.
				UpdateModifiedNOIObjectEventArgs param = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				param.m_createObject = true;
				param.m_setMasse = true;
				param.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, param);

				
			}
		}
		//Breite
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND6EDGES_BREITE_11", DescriptionId = "IDS_VAL_QS_FUND6EDGES_BREITE_11_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(SvgId = "S2", SvgEditable = true)]
		[PropertyOrder(1101)]
		[Browsable(true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public double B1
		{
			get { return (m_cs.m_cc_width1); }
			set
			{
				// Same sequence as B: store, optional read-only lock, refresh, then update.
				m_cs.m_cc_width1 = value;
				if (InputType == InputFunctionType.NP_SelectArchObject)
					PropertyCommands["B1"].ReadOnly = true;
				if (OnPropertyGridViewRefresh != null)
					OnPropertyGridViewRefresh();
				UpdateModifiedNOIObjectEventArgs param = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				param.m_createObject = true;
				param.m_setMasse = true;
				param.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, param);
			}
		}
		//Höhe
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND6EDGES_BREITE_2", DescriptionId = "IDS_VAL_QS_FUND6EDGES_BREITE_2_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(SvgId = "S3", SvgEditable = true)]
		[PropertyOrder(1102)]
		[Browsable(true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public double H
		{
			get { return (m_cs.m_cc_height); }
			set
			{
				// Same sequence as B, keyed by "H".
				m_cs.m_cc_height = value;
				if (InputType == InputFunctionType.NP_SelectArchObject)
					PropertyCommands["H"].ReadOnly = true;
				if (OnPropertyGridViewRefresh != null)
					OnPropertyGridViewRefresh();
				UpdateModifiedNOIObjectEventArgs param = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				param.m_createObject = true;
				param.m_setMasse = true;
				param.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, param);
			}
		}

		//Höhe
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND6EDGES_BREITE_21", DescriptionId = "IDS_VAL_QS_FUND6EDGES_BREITE_21_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(SvgId = "S4", SvgEditable = true)]
		[PropertyOrder(1103)]
		[Browsable(true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public double H1
		{
			get { return (m_cs.m_cc_height1); }
			set
			{
				// Same sequence as B, keyed by "H1".
				m_cs.m_cc_height1 = value;
				if (InputType == InputFunctionType.NP_SelectArchObject)
					PropertyCommands["H1"].ReadOnly = true;
				if (OnPropertyGridViewRefresh != null)
					OnPropertyGridViewRefresh();
				UpdateModifiedNOIObjectEventArgs param = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				param.m_createObject = true;
				param.m_setMasse = true;
				param.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, param);
			}
		}

		//Höhe
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND6EDGES_BREITE_22", DescriptionId = "IDS_VAL_QS_FUND6EDGES_BREITE_22_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(SvgId = "S5", SvgEditable = true)]
		[PropertyOrder(1104)]
		[Browsable(true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public double H2
		{
			get { return (m_cs.m_cc_height2); }
			set
			{
				// Same sequence as B, keyed by "H2".
				m_cs.m_cc_height2 = value;
				if (InputType == InputFunctionType.NP_SelectArchObject)
					PropertyCommands["H2"].ReadOnly = true;
				if (OnPropertyGridViewRefresh != null)
					OnPropertyGridViewRefresh();
				UpdateModifiedNOIObjectEventArgs param = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				param.m_createObject = true;
				param.m_setMasse = true;
				param.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, param);
			}
		}

		//Pfähle
		[XmlElement("Pfahle", typeof(Pile_Data))]
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_PFAHLE", DescriptionId = "IDS_PFAHLE_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Collection))]
		[Editor(typeof(Editor_Collection), typeof(System.Drawing.Design.UITypeEditor))]
		[Browsable(true)]
		[PropertyOrder(1105)]
		public Collection_Data Pfahle
		{
			get { return m_pils; }
			set
			{
				//Nicht nur die Instanz, sondern auch die Kollektion wird ausgetauscht
				if (value is Pile_Data)
					m_pils = (Pile_Data)value;
				else
					m_pils = new Pile_Data(value);

				//Sende Event:
				UpdateModifiedNOIObjectEventArgs param = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
				// Unlike the dimension setters, no grid refresh event is raised here; only the
				// update is sent.
				param.m_createObject = true;
				param.m_setMasse = true;
				param.m_changeGeometry = true;
				__UpdateModifiedNOIObject(this, param);
			}
		}
		#endregion
		#region prinzipielle Höhenmöglichkeiten (linie oder fläche) LinienFläche
		//-----------------------------------------------------------------------------------
		[Browsable(true)]
		[PropertySvg(SvgId = "S6", SvgEditable = true)]
		[TypeConverter(typeof(Hoehenbezug_Converter))]
		[Editor(typeof(Editor_Hoehenbezug), typeof(UITypeEditor))]
		[PropertyOrder(1500)]
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND6EDGES_DICKE", DescriptionId = "IDS_VAL_QS_FUND6EDGES_DICKE_DESC", CategoryOrder = 1)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public override Hoehenbezug_Data Hoehenbezug
		{
			// Redeclared only to attach grid attributes such as SvgId S6 and the Hoehenbezug
			// editor; the value itself stays in the base class.
			get { return base.Hoehenbezug; }
			set { base.Hoehenbezug = value; }
		}
		#endregion
		#region Internal Methods
		void AddBtnForProperty()
		{
			// The names must match the keys used by the setters; all five commands get the same
			// two flag values.
			PropertyCommands.Add(new PropertyCommand("B", true, false));
			PropertyCommands.Add(new PropertyCommand("B1", true, false));
			PropertyCommands.Add(new PropertyCommand("H", true, false));
			PropertyCommands.Add(new PropertyCommand("H1", true, false));
			PropertyCommands.Add(new PropertyCommand("H2", true, false));
		}

		public override PG_BaseClass UpdateAfterDeserialize()
		{
			// Resets the pile collection's type and configuration fields to the constructor values
			// and returns this component to the caller.
			m_pils.type = typeof(Pile);
			m_pils.svgEndPartPath = "Config.Net\\NPModelierer";
			m_pils.svgFileName = "\\Pfahle_Config.xml";
			m_pils.regEndPartPath = "NPModelierer\\Pile";
			m_pils.titleName = ModeliererStringTbl.GetString("IDS_PFAHLE_KOLLEKT_EDIT");
			m_pils.stringTable = ModeliererStringTbl.Modelierer_StrTable;
			m_pils.firstItem = true;
			
			return this;
		}
		#endregion
	}

	/// <summary>
	/// Plain holder for the five foundation dimensions; its fields are public and written directly
	/// by Foundation6EdgesBauteil.
	/// </summary>
	class Fund6Edges_Data
	{
		#region Eigenschaften
		public double m_cc_width;

		public double m_cc_width1;

		public double m_cc_height;

		public double m_cc_height1;

		public double m_cc_height2;
		#endregion

		#region Konstruktoren
		public Fund6Edges_Data()
		{
			// The parameterless constructor starts every dimension at zero.
			m_cc_width = 0;
			m_cc_width1 = 0;
			m_cc_height = 0;
			m_cc_height1 = 0;
			m_cc_height2 = 0;
		}

		public Fund6Edges_Data(double width, double width1, double height, double height1, double height2)
		{
			m_cc_width = width;
			m_cc_width1 = width1;
			m_cc_height = height;
			m_cc_height1 = height1;
			m_cc_height2 = height2;
		}
		#endregion
	}
}
