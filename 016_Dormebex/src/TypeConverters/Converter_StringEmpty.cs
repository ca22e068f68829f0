using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Shows a string property as an empty cell, for rows that stand for an action (a picture or
	/// button) rather than a text. Text typed in is taken over as it is.
	/// </summary>
	public class Converter_StringEmpty : StringConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string))
				return String.Empty;
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
