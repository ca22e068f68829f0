using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.Modelierer.Converters;

namespace Dormebex.Modelierer.PG_Data
{
	/// <summary>
	/// Production or loading dimensions of a part (length, width, height of its bounding box seen in
	/// the view direction). The host computes them (SetMasse) and hands them in; the production
	/// dimensions can be edited, the loading dimensions are shown only.
	/// </summary>
	[GlobalizedType(BaseName = "NPModeliererStringTable", Properties_Sort = false)]
	[TypeConverter(typeof(Expandable_MasseConverter))]
	public class Masse : PG_BaseClass
	{
		public MasseType m_type;
		public event PGRefreshDelegate PGRefresh;

		private bool m_produktion;
		private double m_laenge;
		private double m_breite;
		private double m_hoehe;
		private Blickrichtung m_blickrichtung;
		/// <summary>Outline L x B of the dimensions (System.Drawing.Point), for the palette's picture.</summary>
		[XmlIgnore()] public ArrayList m_drawPoints;

		public Masse(bool produktion)
		{
			m_produktion = produktion;
			m_type = MasseType.NP_None;
			m_blickrichtung = new Blickrichtung();
			m_drawPoints = new ArrayList();
			AddPropertyCommands();
			SetVisibility(produktion);
		}

		public Masse() : this(true)
		{
		}

		public void AddPropertyCommands()
		{
			if (PropertyCommands["Laenge"] != null)
				return;
			PropertyCommands.Add(new PropertyCommand("Laenge", true, false));
			PropertyCommands.Add(new PropertyCommand("Breite", true, false));
			PropertyCommands.Add(new PropertyCommand("Hoehe", true, false));
		}

		/// <summary>Editable dimensions (production) or shown only (loading).</summary>
		public void SetVisibility(bool editable)
		{
			PropertyCommands["Laenge"].ReadOnly = !editable;
			PropertyCommands["Breite"].ReadOnly = !editable;
			PropertyCommands["Hoehe"].ReadOnly = !editable;
		}

		/// <summary>The outline of the dimensions, length along x and width along y.</summary>
		public void SetDrawPoints()
		{
			m_drawPoints.Clear();
			m_drawPoints.Add(new System.Drawing.Point(0, 0));
			m_drawPoints.Add(new System.Drawing.Point((int)m_laenge, 0));
			m_drawPoints.Add(new System.Drawing.Point((int)m_laenge, (int)m_breite));
			m_drawPoints.Add(new System.Drawing.Point(0, (int)m_breite));
		}

		public void SetMasseBlickrichtung(Blickrichtung blickrichtung)
		{
			m_blickrichtung = new Blickrichtung(blickrichtung);
		}

		[Browsable(false)]
		public Blickrichtung MasseBlickrichtung
		{
			get { return m_blickrichtung; }
		}

		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_MASSE_LAENGE", DescriptionId = "IDS_MASSE_LAENGE_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(0)]
		public double Laenge
		{
			get { return m_laenge; }
			set { m_laenge = value; Changed(); }
		}

		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_MASSE_BREITE", DescriptionId = "IDS_MASSE_BREITE_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(1)]
		public double Breite
		{
			get { return m_breite; }
			set { m_breite = value; Changed(); }
		}

		[GlobalizedProperty(CategoryId = "", DisplayNameId = "IDS_MASSE_HOEHE", DescriptionId = "IDS_MASSE_HOEHE_DESC", CategoryOrder = 1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertyDecPlaces(DecimalPlaces = 3)]
		[PropertyOrder(2)]
		public double Hoehe
		{
			get { return m_hoehe; }
			set { m_hoehe = value; Changed(); }
		}

		private void Changed()
		{
			SetDrawPoints();
			if (PGRefresh != null)
				PGRefresh();
		}
	}
}
