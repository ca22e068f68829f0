using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Lets an int property choose one of the host's patterns. The value is the pattern ID,
	/// shown as that number; Editor_Pattern draws the pattern beside it. Building one reads the
	/// host's pattern list.
	/// </summary>
	public class Converter_Pattern : Int32Converter
	{
		int CountOfItems;
		TypeConverter.StandardValuesCollection svc;

		public Converter_Pattern()
		{
			CountOfItems = DORMERIO_RES.GetCountOfDormerioPatterns();
			int[] patternIDs = new int[CountOfItems];
			for (int i = 0; i < CountOfItems; i++)
			{
				patternIDs[i] = DORMERIO_RES.GetDormerioPattern(i).ID;
			}
			svc = new TypeConverter.StandardValuesCollection(patternIDs);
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
