using System;
using System.ComponentModel;
using System.Globalization;

using Dormebex.Modelierer.StringTables;

namespace Dormebex.Modelierer.Converters
{
	/// <summary>
	/// Column type, kept as the number of StuetzenTyp in a string ("1" main column, "2" facade
	/// column; "" none), shown by its name, as ComputationUnitConverter does for the billing unit.
	/// </summary>
	public class StuetzentypConverter : StringConverter
	{
		string[] m_StandardData;
		string[] m_str;

		public StuetzentypConverter()
			: base()
		{
			m_StandardData = new string[] { ((int)StuetzenTyp.NP_Hauptstuetze).ToString(), ((int)StuetzenTyp.NP_Fassadenstuetze).ToString() };
			m_str = new string[] { ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_STUETZENTYP_HAUPT"),
				ModeliererStringTbl.Modelierer_StrTable.GetString("IDS_STUETZENTYP_FASSADE") };
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is string)
			{
				for (int i = 0; i < m_StandardData.Length; ++i)
				{
					if (value.Equals(m_StandardData[i]))
						return m_str[i];
				}
				return value;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				for (int i = 0; i < m_str.Length; ++i)
				{
					if (value.Equals(m_str[i]))
						return m_StandardData[i];
				}
			}
			return base.ConvertFrom(context, culture, value);
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			return true;
		}

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return new StandardValuesCollection(m_StandardData);
		}
	}

	class Expandable_AbrechKunden_DataConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,
			 object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is Dormebex.Modelierer.PG_Data.AbrechKunden_Data)
				return "";
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
