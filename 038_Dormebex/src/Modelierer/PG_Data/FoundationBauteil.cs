using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

using Dormebex.Collection;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Pfahle;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Editors;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Modelierer.StringTables;

namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// Rectangular foundation: width B, length L, depth from the height reference, and its piles
	/// (as the six-edged foundation keeps them).
	/// </summary>
	[GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
	public class FoundationBauteil : BauteilBase
	{
		public override event OnPropertyGridViewRefreshDelegate OnPropertyGridViewRefresh;

		private double m_width;
		private double m_length;
		private Pile_Data m_pils;

		public FoundationBauteil()
			: base()
		{
			m_width = 1500.0;
			m_length = 1500.0;
			m_pils = new Pile_Data(typeof(Pile), "Config.Net\\NPModelierer", "\\Pfahle_Config.xml", "NPModelierer\\Pile", ModeliererStringTbl.GetString("IDS_PFAHLE_KOLLEKT_EDIT"),
							ModeliererStringTbl.Modelierer_StrTable, true);
			PropertyCommands.Add(new PropertyCommand("B", true, false));
			PropertyCommands.Add(new PropertyCommand("L", true, false));
		}

		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND_BREITE", DescriptionId = "IDS_VAL_QS_FUND_BREITE_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(SvgId = "S1", SvgEditable = true)]
		[PropertyOrder(1100)]
		[Browsable(true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public double B
		{
			get { return m_width; }
			set
			{
				m_width = value;
				if (InputType == InputFunctionType.NP_SelectArchObject)
					PropertyCommands["B"].ReadOnly = true;
				Changed();
			}
		}

		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND_LAENGE", DescriptionId = "IDS_VAL_QS_FUND_LAENGE_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(SvgId = "S2", SvgEditable = true)]
		[PropertyOrder(1101)]
		[Browsable(true)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
		public double L
		{
			get { return m_length; }
			set
			{
				m_length = value;
				if (InputType == InputFunctionType.NP_SelectArchObject)
					PropertyCommands["L"].ReadOnly = true;
				Changed();
			}
		}

		[XmlElement("Pfahle", typeof(Pile_Data))]
		[PropertyOrder(1102)]
		[Editor(typeof(Dormebex.TypeEditors.Editor_Collection), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_PFAHLE", DescriptionId = "IDS_PFAHLE_DESC", CategoryOrder = 1)]
		[Browsable(true)]
		[TypeConverter(typeof(Dormebex.TypeConverters.Converter_Collection))]
		public Collection_Data Pfahle
		{
			get { return m_pils; }
			set
			{
				m_pils = (value is Pile_Data) ? (Pile_Data)value : new Pile_Data(value);
				Changed();
			}
		}

		[Browsable(true)]
		[PropertySvg(SvgId = "S3", SvgEditable = true)]
		[TypeConverter(typeof(Hoehenbezug_Converter))]
		[Editor(typeof(Editor_Hoehenbezug), typeof(UITypeEditor))]
		[PropertyOrder(1500)]
		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_VAL_QS_FUND_DICKE", DescriptionId = "IDS_VAL_QS_FUND_DICKE_DESC", CategoryOrder = 1)]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		public override Hoehenbezug_Data Hoehenbezug
		{
			get { return base.Hoehenbezug; }
			set { base.Hoehenbezug = value; }
		}

		/// <summary>The rectangle B x L around the insertion point, B along x.</summary>
		public override ArrayList GetGeometryPoints()
		{
			ArrayList ptArray = new ArrayList();
			ptArray.Add(new System.Drawing.Point((int)-B / 2, (int)-L / 2));
			ptArray.Add(new System.Drawing.Point((int)B / 2, (int)-L / 2));
			ptArray.Add(new System.Drawing.Point((int)B / 2, (int)L / 2));
			ptArray.Add(new System.Drawing.Point((int)-B / 2, (int)L / 2));
			return ptArray;
		}

		public override PG_BaseClass UpdateAfterDeserialize()
		{
			m_pils.type = typeof(Pile);
			m_pils.svgEndPartPath = "Config.Net\\NPModelierer";
			m_pils.svgFileName = "\\Pfahle_Config.xml";
			m_pils.regEndPartPath = "NPModelierer\\Pile";
			m_pils.titleName = ModeliererStringTbl.GetString("IDS_PFAHLE_KOLLEKT_EDIT");
			m_pils.stringTable = ModeliererStringTbl.Modelierer_StrTable;
			m_pils.firstItem = true;
			return this;
		}

		private void Changed()
		{
			if (OnPropertyGridViewRefresh != null)
				OnPropertyGridViewRefresh();
			UpdateModifiedNOIObjectEventArgs e = new UpdateModifiedNOIObjectEventArgs(MasseType.NP_Masse);
			e.m_createObject = true;
			e.m_setMasse = true;
			e.m_changeGeometry = true;
			__UpdateModifiedNOIObject(this, e);
		}
	}
}
