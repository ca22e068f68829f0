using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.FertigteileGUI.IxsaVex;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
	/// <summary>
	/// Shows a layer's attributes (PG_LayerAttrib_Data) as an expandable row whose collapsed text
	/// is blank.
	/// </summary>
	internal class Expandable_LayerAttrib_DataConverter : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(String) && value is PG_LayerAttrib_Data)
				return "";
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
