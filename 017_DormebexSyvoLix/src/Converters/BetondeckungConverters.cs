// The concrete covers' converters of an opening edge (PG_BewRandEinf_Data.tb_buegel, tb_eisen), which
// 013 and 027 name in this namespace, and the distance of the stirrup zones (Bt_Stuetze3).
using System;
using System.ComponentModel;
using System.Globalization;

using Dormebex.SyvoLix.PG_Data;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.Converters
{
	/// <summary>
	/// A BetondeckungArray of a fixed number of covers, shown and typed as "30 / 30 / 30". A text
	/// with another count of values or a negative value is refused.
	/// </summary>
	public abstract class Converter_BetondeckungArray : TypeConverter
	{
		protected abstract int Anzahl { get; }

		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			return destinationType == typeof(string) || base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is BetondeckungArray)
				return value.ToString();
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				string[] teile = ((string)value).Split('/');
				if (teile.Length != Anzahl)
					throw new ArgumentException(string.Format("Es werden {0} Betondeckungen erwartet, durch / getrennt.", Anzahl));
				BetondeckungArray array = new BetondeckungArray(0);
				foreach (string teil in teile)
				{
					double wert;
					if (!double.TryParse(teil.Trim(), NumberStyles.Float, CultureInfo.CurrentCulture, out wert) || wert < 0.0)
						throw new ArgumentException("Ungültige Betondeckung: " + teil.Trim());
					array.BetDeckungen.Add(wert);
				}
				return array;
			}
			return base.ConvertFrom(context, culture, value);
		}
	}

	/// <summary>The three stirrup covers of an opening edge.</summary>
	public class Converter_Betondeckung_3 : Converter_BetondeckungArray
	{
		protected override int Anzahl { get { return 3; } }
	}

	/// <summary>The five bar covers of an opening edge.</summary>
	public class Converter_Betondeckung_5 : Converter_BetondeckungArray
	{
		protected override int Anzahl { get { return 5; } }
	}

	/// <summary>
	/// Distance along a component (range lengths of the stirrup zones): a length in the user's unit.
	/// </summary>
	public class Converter_DimDistance : Converter_Dimension
	{
	}
}
