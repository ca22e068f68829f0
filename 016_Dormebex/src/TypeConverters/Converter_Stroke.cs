using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Lets an int property choose one of the host's line strokes. The value is the stroke ID,
	/// shown as that number; Editor_Stroke draws the stroke beside it.
	/// </summary>
	public class Converter_Stroke : Int32Converter
	{
		int CountOfItems;
		TypeConverter.StandardValuesCollection svc;

		public Converter_Stroke()
		{
			CountOfItems = DORMERIO_RES.GetCountOfDormerioStrokes();
			int[] strokeIDs = new int[CountOfItems];
			for (int i = 0; i < CountOfItems; i++)
			{
				strokeIDs[i] = DORMERIO_RES.GetDormerioStroke(i).ID;
			}
			svc = new TypeConverter.StandardValuesCollection(strokeIDs);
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
