using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Lets an int property choose one of the host's line strokes. The value is the stroke ID,
	/// shown as that number; Editor_Stroke draws the stroke beside it.
	/// </summary>
	public class Converter_Stroke : Converter_DormerioIntList
	{
		public Converter_Stroke() : base(StrokeIDs())
		{
		}

		static int[] StrokeIDs()
		{
			int countOfItems = DORMERIO_RES.GetCountOfDormerioStrokes();
			int[] strokeIDs = new int[countOfItems];
			for (int i = 0; i < countOfItems; i++)
			{
				strokeIDs[i] = DORMERIO_RES.GetDormerioStroke(i).ID;
			}
			return strokeIDs;
		}
	}
}
