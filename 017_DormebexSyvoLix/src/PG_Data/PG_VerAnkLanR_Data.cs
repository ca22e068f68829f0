using System.ComponentModel;
using System.Xml.Serialization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// Leg length of an edge or stirrup bar (lb_value), preset with the anchorage length of its
	/// diameter and grades (catalogue addresses). Until lb_value is typed, it follows a change of
	/// diameter or grade. A range put on a row of this type checks lb_value, its default property.
	/// </summary>
	[GlobalizedType(BaseName = "ValHlpStringTable")]
	[DefaultProperty("lb_value")]
	public class PG_VerAnkLanR_Data : PG_BaseClass
	{
		protected double m_Durchmesser;
		protected uint m_Betonguete;
		protected uint m_Stahlguete;
		protected double m_lb_value;
		protected double m_lb_calc;
		protected bool m_bModified;
		protected Val_LaengeTyp m_lb_typ;

		public PG_VerAnkLanR_Data() : this(10.0)
		{
		}

		public PG_VerAnkLanR_Data(double durchmesser) : this(durchmesser, Val_LaengeTyp.L0)
		{
		}

		protected PG_VerAnkLanR_Data(double durchmesser, Val_LaengeTyp typ)
		{
			m_Durchmesser = durchmesser;
			m_Betonguete = 4;
			m_Stahlguete = 1;
			m_lb_typ = typ;
			m_bModified = false;
			Recalculate();
			PropertyCommands.Add(new PropertyCommand("lb_value", true, false));
			PropertyCommands.Add(new PropertyCommand("lb_calc", true, true));
			PropertyValidationCommands.Add(new PropertyValidationCommand("lb_value", 0, 100000));
		}

		public PG_VerAnkLanR_Data(PG_VerAnkLanR_Data orig) : this(orig.m_Durchmesser, orig.m_lb_typ)
		{
			m_Betonguete = orig.m_Betonguete;
			m_Stahlguete = orig.m_Stahlguete;
			m_lb_calc = orig.m_lb_calc;
			m_lb_value = orig.m_lb_value;
			m_bModified = orig.m_bModified;
		}

		[Browsable(false)]
		public double Durchmesser
		{
			get { return m_Durchmesser; }
			set { m_Durchmesser = value; Recalculate(); }
		}

		[Browsable(false)]
		public uint Betonguete
		{
			get { return m_Betonguete; }
			set { m_Betonguete = value; Recalculate(); }
		}

		[Browsable(false)]
		public uint Stahlguete
		{
			get { return m_Stahlguete; }
			set { m_Stahlguete = value; Recalculate(); }
		}

		[Browsable(true)]
		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_VERANKERUNG", DisplayNameId = "IDS_VERANKERUNG_LAENGE", DescriptionId = "IDS_VERANKERUNG_LAENGE_DESC")]
		public double lb_value
		{
			get { return m_lb_value; }
			set
			{
				m_lb_value = value;
				m_bModified = !value.Equals(m_lb_calc);
			}
		}

		[Browsable(true)]
		[PropertyOrder(1)]
		[XmlIgnore]
		[TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_VERANKERUNG", DisplayNameId = "IDS_VERANKERUNG_BERECHNET", DescriptionId = "IDS_VERANKERUNG_BERECHNET_DESC")]
		public double lb_calc
		{
			get { return m_lb_calc; }
		}

		private void Recalculate()
		{
			m_lb_calc = AnchorageLength.Calculate((int)m_Betonguete, (int)m_Stahlguete, m_Durchmesser, 3.0 * m_Durchmesser, eAnchorageType.Angular, 0.0, m_lb_typ);
			if (!m_bModified)
				m_lb_value = m_lb_calc;
		}

		public override string ToString()
		{
			return new Converter_Dimension().WertMitEinheiten(m_lb_value, 3);
		}
	}

	/// <summary>
	/// Lap length of a bar: like PG_VerAnkLanR_Data, preset with the lap length.
	/// </summary>
	[GlobalizedType(BaseName = "ValHlpStringTable")]
	public class PG_UeberGreifLanR_Data : PG_VerAnkLanR_Data
	{
		public PG_UeberGreifLanR_Data() : this(10.0)
		{
		}

		public PG_UeberGreifLanR_Data(double durchmesser) : base(durchmesser, Val_LaengeTyp.UEBERGREIFUNG)
		{
		}

		public PG_UeberGreifLanR_Data(PG_UeberGreifLanR_Data orig) : base(orig)
		{
		}
	}
}
