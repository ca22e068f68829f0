using System.ComponentModel;
using System.Xml.Serialization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// A leg or anchorage length: the length used (length) and the one the norm asks for
	/// (calculate_length) from diameter, grades, cover and hook. While DialogUpdate is set, a
	/// change of an input recalculates, and an unmodified length follows the calculated one.
	/// </summary>
	[GlobalizedType(BaseName = "ValHlpStringTable")]
	public class PG_AnchoringLength_Data : PG_BaseClass
	{
		protected double m_Durchmesser;
		protected int m_Betonguete;
		protected int m_Stahlguete;
		protected double m_concrete_cover;
		protected double m_HookAngle;
		protected int m_AnchorageType;
		protected Val_LaengeTyp m_lb_typ;
		protected double m_length;
		protected double m_calculate_length;
		protected bool m_LengthIsModify;

		public PG_AnchoringLength_Data() : this(10.0, 30.0, 0.0)
		{
		}

		public PG_AnchoringLength_Data(double durchmesser) : this(durchmesser, 30.0, 0.0)
		{
		}

		public PG_AnchoringLength_Data(double durchmesser, double betondeckung, double hakenwinkel)
		{
			m_Durchmesser = durchmesser;
			m_Betonguete = AnchorageLength.DefaultConcreteFck.Length > 4 ? 4 : 0;
			m_Stahlguete = 1;
			m_concrete_cover = betondeckung;
			m_HookAngle = hakenwinkel;
			m_AnchorageType = (int)((hakenwinkel > 0.01) ? eAnchorageType.Hook : eAnchorageType.Angular);
			m_lb_typ = Val_LaengeTyp.L0;
			m_LengthIsModify = false;
			AddCommands();
			CalculateAnchorageLength();
			m_length = m_calculate_length;
			m_bUpdate = true;
		}

		public PG_AnchoringLength_Data(PG_AnchoringLength_Data orig)
		{
			m_Durchmesser = orig.m_Durchmesser;
			m_Betonguete = orig.m_Betonguete;
			m_Stahlguete = orig.m_Stahlguete;
			m_concrete_cover = orig.m_concrete_cover;
			m_HookAngle = orig.m_HookAngle;
			m_AnchorageType = orig.m_AnchorageType;
			m_lb_typ = orig.m_lb_typ;
			m_length = orig.m_length;
			m_calculate_length = orig.m_calculate_length;
			m_LengthIsModify = orig.m_LengthIsModify;
			m_bUpdate = orig.m_bUpdate;
			AddCommands();
		}

		private void AddCommands()
		{
			PropertyCommands.Add(new PropertyCommand("length", true, false));
			PropertyCommands.Add(new PropertyCommand("calculate_length", true, true));
			PropertyValidationCommands.Add(new PropertyValidationCommand("length", 0, 100000));
		}

		#region inputs

		[Browsable(false)]
		public double Durchmesser
		{
			get { return m_Durchmesser; }
			set { m_Durchmesser = value; InputChanged(); }
		}

		[Browsable(false)]
		public int Betonguete
		{
			get { return m_Betonguete; }
			set { m_Betonguete = value; InputChanged(); }
		}

		[Browsable(false)]
		public int Stahlguete
		{
			get { return m_Stahlguete; }
			set { m_Stahlguete = value; InputChanged(); }
		}

		[Browsable(false)]
		public double concrete_cover
		{
			get { return m_concrete_cover; }
			set { m_concrete_cover = value; InputChanged(); }
		}

		[Browsable(false)]
		public double HookAngle
		{
			get { return m_HookAngle; }
			set { m_HookAngle = value; InputChanged(); }
		}

		/// <summary>
		/// (int)eAnchorageType
		/// </summary>
		[Browsable(false)]
		public int AnchorageType
		{
			get { return m_AnchorageType; }
			set { m_AnchorageType = value; InputChanged(); }
		}

		/// <summary>
		/// UEBERGREIFUNG asks for the lap length, any other type for the anchorage length.
		/// </summary>
		[Browsable(false)]
		public Val_LaengeTyp lb_typ
		{
			get { return m_lb_typ; }
			set { m_lb_typ = value; InputChanged(); }
		}

		#endregion

		#region lengths

		[Browsable(true)]
		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_VERANKERUNG", DisplayNameId = "IDS_VERANKERUNG_LAENGE", DescriptionId = "IDS_VERANKERUNG_LAENGE_DESC")]
		public double length
		{
			get { return m_length; }
			set
			{
				m_length = value;
				if (m_bUpdate)
					m_LengthIsModify = !value.Equals(m_calculate_length);
			}
		}

		[Browsable(true)]
		[PropertyOrder(1)]
		[XmlIgnore]
		[TypeConverter(typeof(Converter_Dimension))]
		[GlobalizedProperty(CategoryId = "IDS_VERANKERUNG", DisplayNameId = "IDS_VERANKERUNG_BERECHNET", DescriptionId = "IDS_VERANKERUNG_BERECHNET_DESC")]
		public double calculate_length
		{
			get { return m_calculate_length; }
			set { m_calculate_length = value; }
		}

		/// <summary>
		/// True once the length was typed and differs from the calculated one.
		/// </summary>
		[Browsable(false)]
		public bool LengthIsModify
		{
			get { return m_LengthIsModify; }
			set { m_LengthIsModify = value; }
		}

		#endregion

		/// <summary>
		/// Recalculates calculate_length from the inputs (see AnchorageLength.Calculate).
		/// </summary>
		public virtual void CalculateAnchorageLength()
		{
			m_calculate_length = AnchorageLength.Calculate(m_Betonguete, m_Stahlguete, m_Durchmesser, m_concrete_cover, (eAnchorageType)m_AnchorageType, m_HookAngle, m_lb_typ);
		}

		private void InputChanged()
		{
			if (!m_bUpdate)
				return;
			CalculateAnchorageLength();
			if (!m_LengthIsModify)
				m_length = m_calculate_length;
		}

		public override string ToString()
		{
			return new Converter_Dimension().WertMitEinheiten(m_length, 3);
		}
	}

	/// <summary>
	/// Anchorage length of the engineering-construction bars (bending shapes).
	/// </summary>
	[GlobalizedType(BaseName = "ValHlpStringTable")]
	public class PG_IngBauAnchoringLength_Data : PG_AnchoringLength_Data
	{
		public PG_IngBauAnchoringLength_Data() : base()
		{
		}

		public PG_IngBauAnchoringLength_Data(double durchmesser) : base(durchmesser)
		{
		}

		public PG_IngBauAnchoringLength_Data(double durchmesser, double betondeckung, double hakenwinkel) : base(durchmesser, betondeckung, hakenwinkel)
		{
		}

		public PG_IngBauAnchoringLength_Data(PG_AnchoringLength_Data orig) : base(orig)
		{
		}
	}
}
