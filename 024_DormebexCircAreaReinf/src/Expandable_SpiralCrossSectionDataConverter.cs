using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Shows NP_SpiralCrossSectionData as an expandable node of the property grid: the collapsed spiral cross section row
	/// shows an empty text, its child properties expand.
	/// </summary>
	internal class Expandable_SpiralCrossSectionDataConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is NP_SpiralCrossSectionData)
				return String.Empty;
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
