using System;
using System.Drawing;

namespace Dormebex.NBase.Util
{
	/// <summary>
	/// Scaling of model coordinates by a zoom: in multiplies, out divides (and rounds).
	/// </summary>
	public class ZoomUtil
	{
		public static void RectZoomIn(ref Rectangle rect, float fZoom)
		{
			rect.X = (int)Math.Round(rect.X * fZoom);
			rect.Y = (int)Math.Round(rect.Y * fZoom);
			rect.Width = (int)Math.Round(rect.Width * fZoom);
			rect.Height = (int)Math.Round(rect.Height * fZoom);
		}

		public static void PointZoomIn(ref Point point, float fZoom)
		{
			point.X = (int)Math.Round(point.X * fZoom);
			point.Y = (int)Math.Round(point.Y * fZoom);
		}

		public static void PointZoomOut(ref Point point, float fZoom)
		{
			point.X = (int)Math.Round(point.X / fZoom);
			point.Y = (int)Math.Round(point.Y / fZoom);
		}
	}
}
