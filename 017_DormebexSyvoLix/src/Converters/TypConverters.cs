using System;
using System.ComponentModel;
using System.Globalization;

using Dormebex.SyvoLix.StringTables;

namespace Dormebex.SyvoLix.Converters
{
	/// <summary>
	/// An enum shown by the texts of ValHlpStringTable: the id is the prefix and the member name,
	/// e.g. IDS_OBER_TYP_Eingabe.
	/// </summary>
	public class Converter_EnumText : EnumConverter
	{
		private string m_prefix;

		public Converter_EnumText(Type type, string prefix) : base(type)
		{
			m_prefix = prefix;
		}

		public string GetText(object value)
		{
			return ValHlpStringTable.ValStrTable.GetString(m_prefix + Enum.GetName(EnumType, value));
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value != null && value.GetType() == EnumType)
				return GetText(value);
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// Takes the text or the member name; anything else is refused.
		/// </summary>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				foreach (object v in Enum.GetValues(EnumType))
				{
					if (GetText(v) == (string)value || Enum.GetName(EnumType, v) == (string)value)
						return v;
				}
				throw new ArgumentException(ValHlpStringTable.ValStrTable.GetString("IDS_ERR_AUSWAHL", (string)value));
			}
			return base.ConvertFrom(context, culture, value);
		}
	}

	public class Converter_Ober_Typ : Converter_EnumText
	{
		public Converter_Ober_Typ() : base(typeof(Ober_Typs), "IDS_OBER_TYP_") { }
	}

	public class Converter_Unter_Typ : Converter_EnumText
	{
		public Converter_Unter_Typ() : base(typeof(Unter_Typs), "IDS_UNTER_TYP_") { }
	}

	public class Converter_Ober_Anpassung : Converter_EnumText
	{
		public Converter_Ober_Anpassung() : base(typeof(Ober_Anpassungen), "IDS_OBER_ANPASSUNG_") { }
	}

	public class Converter_AbstandTyp : Converter_EnumText
	{
		public Converter_AbstandTyp() : base(typeof(AbstandTyps), "IDS_ABSTANDTYP_") { }
	}

	public class Convertor_HerstellerTyp : Converter_EnumText
	{
		public Convertor_HerstellerTyp() : base(typeof(Hersteller), "IDS_HERSTELLER_") { }
	}

	public class Convertor_LieferantTyp : Converter_EnumText
	{
		public Convertor_LieferantTyp() : base(typeof(Lieferant), "IDS_LIEFERANT_") { }
	}

	public class Convertor_VerfugbarkeitTyp : Converter_EnumText
	{
		public Convertor_VerfugbarkeitTyp() : base(typeof(Verfugbarkeit), "IDS_VERFUGBARKEIT_") { }
	}

	public class Convertor_EinbauortTyp : Converter_EnumText
	{
		public Convertor_EinbauortTyp() : base(typeof(Einbauort), "IDS_EINBAUORT_") { }
	}

	public class Convertor_BuegelTyp : Converter_EnumText
	{
		public Convertor_BuegelTyp() : base(typeof(BuegelTyp), "IDS_BUEGELTYP_") { }
	}

	public class Converter_VerankerungsLage : Converter_EnumText
	{
		public Converter_VerankerungsLage() : base(typeof(VerankerungsLage), "IDS_VERANKERUNGSLAGE_") { }
	}

	public class Converter_EisenLage : Converter_EnumText
	{
		public Converter_EisenLage() : base(typeof(EisenLage), "IDS_EISENLAGE_") { }
	}
}
