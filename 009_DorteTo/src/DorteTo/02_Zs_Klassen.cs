namespace DorteTo
{
	using System;
	using System.Collections;
	using AlveMex;

	public class PlanePairComparerClass : IComparer
	{
		/// <summary>
		/// Compares two plane pair objects and returns a value indicating whether one is less than, equal to, or greater than the other.
		/// </summary>
		public virtual int Compare(object x, object y)
		{
			if ((x != null) && (y != null))
			{
				// Exact type match, so subclasses of CN_PlanePair are rejected with
				// ArgumentException.
				if ((x.GetType() == typeof(CN_PlanePair)) && (y.GetType() == typeof(CN_PlanePair)))
				{
					CN_PlanePair pp1 = (CN_PlanePair) x;
					CN_PlanePair pp2 = (CN_PlanePair) y;
					// Arguments are swapped, so pairs sort by descending top height; ties fall
					// back to descending bottom height.
					int compResult = pp2.TopPlane.HeightLevel.CompareTo(pp1.TopPlane.HeightLevel);

					if (compResult == 0)
						compResult = pp2.BottomPlane.HeightLevel.CompareTo(pp1.BottomPlane.HeightLevel);

					return compResult;
				}
				else
					throw new System.ArgumentException("object is not a plane pair");
			}

			// A null on either side counts as equal rather than ordering nulls first or last.
			return 0;
		}

	}
}

/// <summary>
/// Values are powers of two, though the enum carries no Flags attribute.
/// </summary>
public enum PlanePairsMoveState : short
{
	StayUnchanged = 1,

	MoveUp = 2,

	MoveDown = 4
}
