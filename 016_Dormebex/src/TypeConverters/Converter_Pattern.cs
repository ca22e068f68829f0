using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.TypeConverters
{
	/// <summary>
	/// Lets an int property choose one of the host's patterns. The value is the pattern ID,
	/// shown as that number; Editor_Pattern draws the pattern beside it. Building one reads the
	/// host's pattern list.
	/// </summary>
	public class Converter_Pattern : Converter_DormerioIntList
	{
		public Converter_Pattern() : base(PatternIDs())
		{
		}

		static int[] PatternIDs()
		{
			int countOfItems = DORMERIO_RES.GetCountOfDormerioPatterns();
			int[] patternIDs = new int[countOfItems];
			for (int i = 0; i < countOfItems; i++)
			{
				patternIDs[i] = DORMERIO_RES.GetDormerioPattern(i).ID;
			}
			return patternIDs;
		}
	}
}
