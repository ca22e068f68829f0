using System;

namespace Dormebex.NBase.Geometry2D
{
	/// <summary>
	/// Point tests in logical (model) coordinates. A polygon is a flat array x0, y0, x1, y1, ...
	/// whose last point repeats the first.
	/// </summary>
	public class LKPoint
	{
		/// <summary>
		/// Returns 1 when (x, y) lies inside the polygon or within tol of its edge, otherwise 0.
		/// count is the number of values used from points (two per point).
		/// </summary>
		public static int IsPointInPolygon(double[] points, int count, double x, double y, double tol)
		{
			int n = count / 2;
			if (n < 2)
				return 0;
			bool inside = false;
			for (int i = 0, j = n - 1; i < n; j = i++)
			{
				double xi = points[2 * i], yi = points[2 * i + 1];
				double xj = points[2 * j], yj = points[2 * j + 1];
				if (DistancePointSegment(x, y, xi, yi, xj, yj) <= tol)
					return 1;
				// Ray to the right: count the edges that cross the horizontal through y.
				if ((yi > y) != (yj > y))
				{
					double xcross = xi + (y - yi) * (xj - xi) / (yj - yi);
					if (x < xcross)
						inside = !inside;
				}
			}
			return inside ? 1 : 0;
		}

		/// <summary>
		/// Distance from (x, y) to the segment from (x1, y1) to (x2, y2).
		/// </summary>
		public static double DistancePointSegment(double x, double y, double x1, double y1, double x2, double y2)
		{
			double dx = x2 - x1;
			double dy = y2 - y1;
			double len2 = dx * dx + dy * dy;
			double t = 0;
			if (len2 > 0)
				t = Math.Max(0, Math.Min(1, ((x - x1) * dx + (y - y1) * dy) / len2));
			double px = x1 + t * dx - x;
			double py = y1 + t * dy - y;
			return Math.Sqrt(px * px + py * py);
		}
	}
}
