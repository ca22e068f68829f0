using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.TypeConverters;

namespace Dormebex.NP_FFBew2000.Converters
{
	/// <summary>
	/// Crank height of a free-form leg: a length that is shown with a question mark until the user has
	/// accepted it (SchenkelData.m_KroepfungstichAkzept_n; the host proposes the height first).
	/// </summary>
	public class Converter_QuestionDimension : Converter_DimLength
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			object text = base.ConvertTo(context, culture, value, destinationType);
			PG_BewFreieFormSchenkel_Data leg = context == null ? null : context.Instance as PG_BewFreieFormSchenkel_Data;
			if (destinationType == typeof(string) && leg != null && !leg.SchenkelData_n.m_KroepfungstichAkzept_n)
				return text + " ?";
			return text;
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
				value = ((string)value).Replace("?", "").Trim();
			return base.ConvertFrom(context, culture, value);
		}
	}
}
