using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Lets an int property choose one of the host's colours. The value is the colour number
	/// (list position + 1), shown as that number; Editor_Color paints the colour beside it.
	/// </summary>
	public class Converter_Color : Converter_DormerioIntList
	{
		public Converter_Color() : base(ColorNumbers())
		{
		}

		static int[] ColorNumbers()
		{
			int countOfItems = DORMERIO_RES.GetCountOfDormerioColors();
			int[] colorNumbers = new int[countOfItems];
			for (int i = 0; i < countOfItems; i++)
			{
				colorNumbers[i] = i + 1;
			}
			return colorNumbers;
		}
	}
}
