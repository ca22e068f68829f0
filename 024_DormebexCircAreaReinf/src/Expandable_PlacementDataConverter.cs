using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Shows NP_CircAreaPlacementData as an expandable node of the property grid: the collapsed placement row
	/// shows an empty text, its child properties expand.
	/// </summary>
	internal class Expandable_PlacementDataConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is NP_CircAreaPlacementData)
				return String.Empty;
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
