using System;
using System.Globalization;
using System.ComponentModel;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type CheckBox.
	/// </summary>
	public class Converter_CheckBox : TypeConverter
	{
		
		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <param name="destinationType">type of destination</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
		{
			// The display is always empty text, whatever the value.
			return String.Empty;
		}
		
		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value) 
		{
			if (value is string) 
			{
				bool rv = false;
				// Only "1" or "true" in any case gives true; every other text, the empty one
				// included, gives false.
				if ((string) value == "1" || ((string)value).ToLower() == "true") 
				{
					rv = true;
				}
				return rv;
			}
			return base.ConvertFrom(context, culture, value);
		}
		/// <summary>
		/// connverter function
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="sourceType">source datatype</param>
		/// <returns>true convertable, otherwise false</returns>
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) 
		{
			// Every source type is accepted here, but only strings are handled; others go to the
			// base, which may throw.
			return true;
		}

		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="destinationType">type of destination</param>
		/// <returns>converted value of object.</returns>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType) 
		{
			return false;
		}
	}
}
