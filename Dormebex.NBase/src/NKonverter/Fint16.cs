using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.NBase.NKonverter
{
	/// <summary>
	/// TypeConverter of whole-number grid slots held as int. Typed text may carry a decimal mark
	/// ('.' or ','); it is rounded to a whole number, which must lie in the Int16 range.
	/// </summary>
	public class Fint16 : Int32Converter
	{
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				double dval = NBaseKonverter.DoubleStringToDouble((string)value);
				// Convert.ToInt16 rounds half to even and throws OverflowException outside the
				// Int16 range.
				return (int)Convert.ToInt16(dval);
			}
			return base.ConvertFrom(context, culture, value);
		}
	}
}
