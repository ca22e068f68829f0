using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.SyvoLix.Converters
{
	/// <summary>
	/// Bending roller diameter as a factor of the bar diameter (029's BiegerolleAlsFaktor): shown as
	/// "n x ds" with the usual factors to choose from; a typed factor must be positive.
	/// </summary>
	public class Converter_IngBauBiegerolle : TypeConverter
	{
		static readonly double[] m_StandardFactors = { 4.0, 7.0, 10.0, 15.0, 20.0 };

		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is double)
				return ((double)value).ToString("0.##", CultureInfo.CurrentCulture) + " x ds";
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				string text = ((string)value).Replace("x ds", "").Replace("ds", "").Trim();
				double factor = Double.Parse(text, NumberStyles.Float, CultureInfo.CurrentCulture);
				if (factor <= 0.0)
					throw new ArgumentException(StringTables.ValHlpStringTable.ValStrTable.GetString("IDS_ERR_LAENGE", (string)value));
				return factor;
			}
			return base.ConvertFrom(context, culture, value);
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) { return true; }

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return new StandardValuesCollection(m_StandardFactors);
		}
	}
}
