using System;
using System.Drawing;

namespace Dormebex.NBase.Tools
{
	public class RectTools
	{
		/// <summary>
		/// The rectangle spanned by two corner points, whichever way they lie.
		/// </summary>
		public static Rectangle FromPoints(Point p1, Point p2)
		{
			return new Rectangle(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Abs(p2.X - p1.X), Math.Abs(p2.Y - p1.Y));
		}
	}
}
