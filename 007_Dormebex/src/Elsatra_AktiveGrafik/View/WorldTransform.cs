using System.Drawing;
using System.Drawing.Drawing2D;

namespace Dormebex.Nem_AktiveGrafik.View
{
	/// <summary>
	/// Graphics.TransformPoints between World and Device, done with the world transform itself:
	/// Mono's libgdiplus leaves GdipTransformPoints unimplemented and hands the points back
	/// unchanged. The view draws in pixels (GraphicsUnit.Display, page scale 1), so Device equals
	/// Page here.
	/// </summary>
	internal static class WorldTransform
	{
		public static void TransformPoints(Graphics g, CoordinateSpace destSpace, CoordinateSpace srcSpace, Point[] pts)
		{
			if (destSpace == srcSpace)
				return;
			Matrix m = g.Transform;
			if (destSpace == CoordinateSpace.World)
				m.Invert();
			m.TransformPoints(pts);
		}
	}
}
