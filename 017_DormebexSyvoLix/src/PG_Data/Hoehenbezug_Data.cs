using System.ComponentModel;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.SyvoLix.Converters;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// Height reference of a component: its height, and for its top and bottom what they refer to
	/// (typed height, storey top or bottom, the component above or below) with a distance, or a
	/// typed level (Kote) when the reference is Eingabe.
	/// </summary>
	[GlobalizedType(BaseName = "ValHlpStringTable")]
	[TypeConverter(typeof(Hoehenbezug_Converter))]
	public class Hoehenbezug_Data : PG_BaseClass
	{
		private double m_Hoehenbezug;
		private Ober_Typs m_Ober_Typ;
		private double m_Ober_Abstand;
		private double m_Ober_Kote;
		private Unter_Typs m_Unter_Typ;
		private double m_Unter_Abstand;
		private double m_Unter_Kote;

		public Hoehenbezug_Data()
		{
			m_Hoehenbezug = 0.0;
			m_Ober_Typ = Ober_Typs.Geschossoberkante;
			m_Unter_Typ = Unter_Typs.Geschossunterkante;
			PropertyCommands.Add(new PropertyCommand("Hoehenbezug", true, false));
			PropertyCommands.Add(new PropertyCommand("Ober_Typ", true, false));
			PropertyCommands.Add(new PropertyCommand("Ober_Abstand", true, false));
			PropertyCommands.Add(new PropertyCommand("Ober_Kote", true, false));
			PropertyCommands.Add(new PropertyCommand("Unter_Typ", true, false));
			PropertyCommands.Add(new PropertyCommand("Unter_Abstand", true, false));
			PropertyCommands.Add(new PropertyCommand("Unter_Kote", true, false));
			SetVisibility();
		}

		public Hoehenbezug_Data(Hoehenbezug_Data orig) : this()
		{
			m_Hoehenbezug = orig.m_Hoehenbezug;
			m_Ober_Typ = orig.m_Ober_Typ;
			m_Ober_Abstand = orig.m_Ober_Abstand;
			m_Ober_Kote = orig.m_Ober_Kote;
			m_Unter_Typ = orig.m_Unter_Typ;
			m_Unter_Abstand = orig.m_Unter_Abstand;
			m_Unter_Kote = orig.m_Unter_Kote;
			SetVisibility();
		}

		[Browsable(true), PropertyOrder(0), TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_HB", CategoryOrder = 0, DisplayNameId = "IDS_HB_HOEHE", DescriptionId = "IDS_HB_HOEHE_DESC")]
		public double Hoehenbezug
		{
			get { return m_Hoehenbezug; }
			set { m_Hoehenbezug = value; }
		}

		[Browsable(true), PropertyOrder(1), TypeConverter(typeof(Converter_Ober_Typ))]
		[GlobalizedProperty(CategoryId = "IDS_HB_OBEN", CategoryOrder = 1, DisplayNameId = "IDS_HB_BEZUG", DescriptionId = "IDS_HB_BEZUG_DESC")]
		public Ober_Typs Ober_Typ
		{
			get { return m_Ober_Typ; }
			set { m_Ober_Typ = value; SetVisibility(); }
		}

		[Browsable(true), PropertyOrder(2), TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_HB_OBEN", CategoryOrder = 1, DisplayNameId = "IDS_HB_ABSTAND", DescriptionId = "IDS_HB_ABSTAND_DESC")]
		public double Ober_Abstand
		{
			get { return m_Ober_Abstand; }
			set { m_Ober_Abstand = value; }
		}

		[Browsable(true), PropertyOrder(3), TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_HB_OBEN", CategoryOrder = 1, DisplayNameId = "IDS_HB_KOTE", DescriptionId = "IDS_HB_KOTE_DESC")]
		public double Ober_Kote
		{
			get { return m_Ober_Kote; }
			set { m_Ober_Kote = value; }
		}

		[Browsable(true), PropertyOrder(4), TypeConverter(typeof(Converter_Unter_Typ))]
		[GlobalizedProperty(CategoryId = "IDS_HB_UNTEN", CategoryOrder = 2, DisplayNameId = "IDS_HB_BEZUG", DescriptionId = "IDS_HB_BEZUG_DESC")]
		public Unter_Typs Unter_Typ
		{
			get { return m_Unter_Typ; }
			set { m_Unter_Typ = value; SetVisibility(); }
		}

		[Browsable(true), PropertyOrder(5), TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_HB_UNTEN", CategoryOrder = 2, DisplayNameId = "IDS_HB_ABSTAND", DescriptionId = "IDS_HB_ABSTAND_DESC")]
		public double Unter_Abstand
		{
			get { return m_Unter_Abstand; }
			set { m_Unter_Abstand = value; }
		}

		[Browsable(true), PropertyOrder(6), TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_HB_UNTEN", CategoryOrder = 2, DisplayNameId = "IDS_HB_KOTE", DescriptionId = "IDS_HB_KOTE_DESC")]
		public double Unter_Kote
		{
			get { return m_Unter_Kote; }
			set { m_Unter_Kote = value; }
		}

		/// <summary>
		/// A typed reference (Eingabe) shows its level, any other its distance.
		/// </summary>
		private void SetVisibility()
		{
			PropertyCommands["Ober_Kote"].Visible = m_Ober_Typ == Ober_Typs.Eingabe;
			PropertyCommands["Ober_Abstand"].Visible = m_Ober_Typ != Ober_Typs.Eingabe;
			PropertyCommands["Unter_Kote"].Visible = m_Unter_Typ == Unter_Typs.Eingabe;
			PropertyCommands["Unter_Abstand"].Visible = m_Unter_Typ != Unter_Typs.Eingabe;
		}
	}
}
