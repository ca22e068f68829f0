using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Lets an int property choose one of the host's colours. The value is the colour number
	/// (list position + 1), shown as that number; Editor_Color paints the colour beside it.
	/// </summary>
	public class Converter_Color : Int32Converter
	{
		int CountOfItems;
		TypeConverter.StandardValuesCollection svc;

		public Converter_Color()
		{
			CountOfItems = DORMERIO_RES.GetCountOfDormerioColors();
			int[] colorNumbers = new int[CountOfItems];
			for (int i = 0; i < CountOfItems; i++)
			{
				colorNumbers[i] = i + 1;
			}
			svc = new TypeConverter.StandardValuesCollection(colorNumbers);
		}

		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{
			return CountOfItems > 0;
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return svc;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{
			return CountOfItems > 0;
		}
	}
}
