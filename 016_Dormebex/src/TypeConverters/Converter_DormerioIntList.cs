using System.ComponentModel;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Lets an int property choose one of a list of the host's numbers, read when the converter is
	/// built (Converter_Pattern, Converter_Stroke, Converter_Color). An empty list offers no choice.
	/// </summary>
	public abstract class Converter_DormerioIntList : Int32Converter
	{
		int CountOfItems;
		TypeConverter.StandardValuesCollection svc;

		protected Converter_DormerioIntList(int[] values)
		{
			CountOfItems = values.Length;
			svc = new TypeConverter.StandardValuesCollection(values);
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
