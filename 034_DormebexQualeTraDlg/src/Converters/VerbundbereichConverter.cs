using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.QualeTraDlg
{
	/// <summary>
	/// Bond zone of a placement, kept as an int: 0 is zone I (good bond), 1 is zone II (moderate
	/// bond); shown as its text and chosen from that list.
	/// </summary>
	public class VerbundbereichConverter : TypeConverter
	{
		static readonly string[] Texte = { "Verbundbereich I (guter Verbund)", "Verbundbereich II (mäßiger Verbund)" };

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) { return true; }

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) { return true; }

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return new StandardValuesCollection(new int[] { 0, 1 });
		}

		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is int && (int)value >= 0 && (int)value < Texte.Length)
				return Texte[(int)value];
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				int index = Array.IndexOf(Texte, (string)value);
				if (index >= 0)
					return index;
				throw new ArgumentException("Unbekannter Verbundbereich: " + value);
			}
			return base.ConvertFrom(context, culture, value);
		}
	}
}
