using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.DordaVik.PG_Data;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.SyvoLix.Converters;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// A bending shape as the host's NmBwBiegeform holds it: the shape type, the lengths a to h,
	/// which lengths are measured long (the flags), three angles and the hook. The svg ids BF..
	/// belong to the shape picture, BH.. to the hook picture of BendingDefDlg.
	/// </summary>
	[GlobalizedType(BaseName = "BendingHlpStringTable")]
	public class PG_Bending_Data : PG_BaseClass
	{
		private NmBwBiegeformTyp m_Typ;
		private double m_Laenge_a;
		private double m_Laenge_b;
		private double m_Laenge_c;
		private double m_Laenge_d;
		private double m_Laenge_e;
		private double m_Laenge_f;
		private double m_Laenge_g;
		private double m_Laenge_h;
		private bool m_Laenge_a_d;
		private bool m_Laenge_b_e;
		private bool m_Laenge_c_d;
		private bool m_Laenge_d_e;
		private bool m_Laenge_e_d;
		private bool m_Laenge_f_e;
		private bool m_Laenge_g_d;
		private bool m_Laenge_h_e;
		private NmGeAngleStructWrapper m_Winkel_1;
		private NmGeAngleStructWrapper m_Winkel_2;
		private NmGeAngleStructWrapper m_Winkel_3;
		private bool m_Hathaken;
		private double m_Hakenlaenge;
		private NmGeAngleStructWrapper m_Hakenwinkel;

		public PG_Bending_Data()
		{
			m_Typ = NmBwBiegeformTyp.Line;
			m_Winkel_1 = new NmGeAngleStructWrapper(90.0);
			m_Winkel_2 = new NmGeAngleStructWrapper(90.0);
			m_Winkel_3 = new NmGeAngleStructWrapper(90.0);
			m_Hathaken = false;
			m_Hakenlaenge = 0.0;
			m_Hakenwinkel = new NmGeAngleStructWrapper(135.0);
		}

		public PG_Bending_Data(PG_Bending_Data orig)
		{
			m_Typ = orig.m_Typ;
			m_Laenge_a = orig.m_Laenge_a;
			m_Laenge_b = orig.m_Laenge_b;
			m_Laenge_c = orig.m_Laenge_c;
			m_Laenge_d = orig.m_Laenge_d;
			m_Laenge_e = orig.m_Laenge_e;
			m_Laenge_f = orig.m_Laenge_f;
			m_Laenge_g = orig.m_Laenge_g;
			m_Laenge_h = orig.m_Laenge_h;
			m_Laenge_a_d = orig.m_Laenge_a_d;
			m_Laenge_b_e = orig.m_Laenge_b_e;
			m_Laenge_c_d = orig.m_Laenge_c_d;
			m_Laenge_d_e = orig.m_Laenge_d_e;
			m_Laenge_e_d = orig.m_Laenge_e_d;
			m_Laenge_f_e = orig.m_Laenge_f_e;
			m_Laenge_g_d = orig.m_Laenge_g_d;
			m_Laenge_h_e = orig.m_Laenge_h_e;
			m_Winkel_1 = new NmGeAngleStructWrapper(orig.m_Winkel_1.Grad);
			m_Winkel_2 = new NmGeAngleStructWrapper(orig.m_Winkel_2.Grad);
			m_Winkel_3 = new NmGeAngleStructWrapper(orig.m_Winkel_3.Grad);
			m_Hathaken = orig.m_Hathaken;
			m_Hakenlaenge = orig.m_Hakenlaenge;
			m_Hakenwinkel = new NmGeAngleStructWrapper(orig.m_Hakenwinkel.Grad);
		}

		[Browsable(true)]
		[PropertyOrder(0)]
		[TypeConverter(typeof(Converter_BiegeFormTyp))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF00")]
		[GlobalizedProperty(CategoryId = "IDS_BENDING", CategoryOrder = 0, DisplayNameId = "IDS_BIEGEFORM", DescriptionId = "IDS_BIEGEFORM_DESC")]
		public NmBwBiegeformTyp Typ
		{
			get { return m_Typ; }
			set { m_Typ = value; }
		}

		[Browsable(true)]
		[PropertyOrder(1)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF01", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_A", DescriptionId = "IDS_BENDING_LAENGE_A_DESC")]
		public double Laenge_a
		{
			get { return m_Laenge_a; }
			set { m_Laenge_a = value; }
		}
		[Browsable(true)]
		[PropertyOrder(2)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF02", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_B", DescriptionId = "IDS_BENDING_LAENGE_B_DESC")]
		public double Laenge_b
		{
			get { return m_Laenge_b; }
			set { m_Laenge_b = value; }
		}
		[Browsable(true)]
		[PropertyOrder(3)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF03", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_C", DescriptionId = "IDS_BENDING_LAENGE_C_DESC")]
		public double Laenge_c
		{
			get { return m_Laenge_c; }
			set { m_Laenge_c = value; }
		}
		[Browsable(true)]
		[PropertyOrder(4)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF04", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_D", DescriptionId = "IDS_BENDING_LAENGE_D_DESC")]
		public double Laenge_d
		{
			get { return m_Laenge_d; }
			set { m_Laenge_d = value; }
		}
		[Browsable(true)]
		[PropertyOrder(5)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF05", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_E", DescriptionId = "IDS_BENDING_LAENGE_E_DESC")]
		public double Laenge_e
		{
			get { return m_Laenge_e; }
			set { m_Laenge_e = value; }
		}
		[Browsable(true)]
		[PropertyOrder(6)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF06", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_F", DescriptionId = "IDS_BENDING_LAENGE_F_DESC")]
		public double Laenge_f
		{
			get { return m_Laenge_f; }
			set { m_Laenge_f = value; }
		}
		[Browsable(true)]
		[PropertyOrder(7)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF07", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_G", DescriptionId = "IDS_BENDING_LAENGE_G_DESC")]
		public double Laenge_g
		{
			get { return m_Laenge_g; }
			set { m_Laenge_g = value; }
		}
		[Browsable(true)]
		[PropertyOrder(8)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF08", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_LAENGEN", CategoryOrder = 1, DisplayNameId = "IDS_BENDING_LAENGE_H", DescriptionId = "IDS_BENDING_LAENGE_H_DESC")]
		public double Laenge_h
		{
			get { return m_Laenge_h; }
			set { m_Laenge_h = value; }
		}
		[Browsable(true)]
		[PropertyOrder(9)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_A_D", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_a_d
		{
			get { return m_Laenge_a_d; }
			set { m_Laenge_a_d = value; }
		}
		[Browsable(true)]
		[PropertyOrder(10)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_B_E", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_b_e
		{
			get { return m_Laenge_b_e; }
			set { m_Laenge_b_e = value; }
		}
		[Browsable(true)]
		[PropertyOrder(11)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_C_D", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_c_d
		{
			get { return m_Laenge_c_d; }
			set { m_Laenge_c_d = value; }
		}
		[Browsable(true)]
		[PropertyOrder(12)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_D_E", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_d_e
		{
			get { return m_Laenge_d_e; }
			set { m_Laenge_d_e = value; }
		}
		[Browsable(true)]
		[PropertyOrder(13)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_E_D", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_e_d
		{
			get { return m_Laenge_e_d; }
			set { m_Laenge_e_d = value; }
		}
		[Browsable(true)]
		[PropertyOrder(14)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_F_E", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_f_e
		{
			get { return m_Laenge_f_e; }
			set { m_Laenge_f_e = value; }
		}
		[Browsable(true)]
		[PropertyOrder(15)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_G_D", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_g_d
		{
			get { return m_Laenge_g_d; }
			set { m_Laenge_g_d = value; }
		}
		[Browsable(true)]
		[PropertyOrder(16)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_MASSE", CategoryOrder = 2, DisplayNameId = "IDS_BENDING_FLAG_H_E", DescriptionId = "IDS_BENDING_FLAG_DESC")]
		public bool Laenge_h_e
		{
			get { return m_Laenge_h_e; }
			set { m_Laenge_h_e = value; }
		}
		[Browsable(true)]
		[PropertyOrder(17)]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF11", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_WINKEL", CategoryOrder = 3, DisplayNameId = "IDS_BENDING_WINKEL_1", DescriptionId = "IDS_BENDING_WINKEL_DESC")]
		public NmGeAngleStructWrapper Winkel_1
		{
			get { return m_Winkel_1; }
			set { m_Winkel_1 = value; }
		}
		[Browsable(true)]
		[PropertyOrder(18)]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF12", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_WINKEL", CategoryOrder = 3, DisplayNameId = "IDS_BENDING_WINKEL_2", DescriptionId = "IDS_BENDING_WINKEL_DESC")]
		public NmGeAngleStructWrapper Winkel_2
		{
			get { return m_Winkel_2; }
			set { m_Winkel_2 = value; }
		}
		[Browsable(true)]
		[PropertyOrder(19)]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BF13", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_WINKEL", CategoryOrder = 3, DisplayNameId = "IDS_BENDING_WINKEL_3", DescriptionId = "IDS_BENDING_WINKEL_DESC")]
		public NmGeAngleStructWrapper Winkel_3
		{
			get { return m_Winkel_3; }
			set { m_Winkel_3 = value; }
		}

		[Browsable(true)]
		[PropertyOrder(30)]
		[TypeConverter(typeof(Converter_CheckBox))]
		[Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BH00")]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_HAKEN", CategoryOrder = 4, DisplayNameId = "IDS_BENDING_HATHAKEN", DescriptionId = "IDS_BENDING_HATHAKEN_DESC")]
		public bool Hathaken
		{
			get { return m_Hathaken; }
			set { m_Hathaken = value; HakenlaengeBerechnen(); }
		}

		[Browsable(true)]
		[PropertyOrder(31)]
		[TypeConverter(typeof(Converter_Dimension))]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BH01", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_HAKEN", CategoryOrder = 4, DisplayNameId = "IDS_BENDING_HAKENLAENGE", DescriptionId = "IDS_BENDING_HAKENLAENGE_DESC")]
		public double Hakenlaenge
		{
			get { return m_Hakenlaenge; }
			set { m_Hakenlaenge = value; }
		}

		[Browsable(true)]
		[PropertyOrder(32)]
		[PropertySvg(ActiveSvgFile = "BF_Activ", SvgId = "BH02", SvgEditable = true)]
		[GlobalizedProperty(CategoryId = "IDS_BENDING_HAKEN", CategoryOrder = 4, DisplayNameId = "IDS_BENDING_HAKENWINKEL", DescriptionId = "IDS_BENDING_HAKENWINKEL_DESC")]
		public NmGeAngleStructWrapper Hakenwinkel
		{
			get { return m_Hakenwinkel; }
			set { m_Hakenwinkel = value; HakenlaengeBerechnen(); }
		}

		/// <summary>
		/// The hook length the reinforcement norm asks for (as 029's bending shapes compute it), for
		/// the hook angle, the current grades and the catalogue's first diameter; 0 without a hook.
		/// </summary>
		private void HakenlaengeBerechnen()
		{
			double laenge = 0.0;
			System.Text.StringBuilder steelShortName = new System.Text.StringBuilder(255);
			NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetCurrentSteelShortName(steelShortName);
			m_Hakenlaenge = m_Hathaken ? NemAll_ReinfNorm.ReinfNorm_HookLength(System.Math.Abs(m_Hakenwinkel.Grad), NemAll_DataResource.CNEM_CrossSectionCatalogWrapper_GetTabDu(0),
				System.Convert.ToInt32(NemAll_DataResource.rrstwg_C_(12)), System.Convert.ToInt32(NemAll_DataResource.getaktuelleStahlguete()), steelShortName.ToString(), (int)HookType.Standard, ref laenge, -1) : 0.0;
		}

		public override string ToString()
		{
			return NmBwBiegeformTypStr.GetName(m_Typ);
		}
	}
}
