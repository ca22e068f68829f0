using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Shows NP_CircAreaExtendedData as an expandable node of the property grid: the collapsed extended data row
	/// shows an empty text, its child properties expand.
	/// </summary>
	internal class Expandable_ExtendedDataConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is NP_CircAreaExtendedData)
				return String.Empty;
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
