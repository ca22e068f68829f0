using System;
using System.Collections;
using AlveMex;

namespace DorteTo
{
	/// <summary>
	/// Orders plane pairs as the building structure lists its storeys: highest floor index first,
	/// equal indexes by descending top and then bottom height (as PlanePairComparerClass).
	/// </summary>
	public class PlanePairBWSComparerClass : IComparer
	{
		public virtual int Compare(object x, object y)
		{
			CN_PlanePair pp1 = x as CN_PlanePair;
			CN_PlanePair pp2 = y as CN_PlanePair;
			if (pp1 == null || pp2 == null)
				return 0;

			int compResult = pp2.FloorIndex.CompareTo(pp1.FloorIndex);
			if (compResult == 0)
				compResult = pp2.TopPlane.HeightLevel.CompareTo(pp1.TopPlane.HeightLevel);
			if (compResult == 0)
				compResult = pp2.BottomPlane.HeightLevel.CompareTo(pp1.BottomPlane.HeightLevel);
			return compResult;
		}
	}
}
