using System.Drawing;
using Dormebex.NBase.Objects;
using Xunit;

namespace Dormebex.NBase.Tests
{
	public class ObjectTests
	{
		[Fact]
		public void Line_BoundsAndPickWithinTolerance()
		{
			Line line = new Line(new Point(100, 40), new Point(10, 10), 2, Color.Black, Color.Red);
			Rectangle r = Rectangle.Empty;
			line.GetBoundingRect(ref r);
			Assert.Equal(new Rectangle(10, 10, 90, 30), r);

			CBase hit = null;
			Assert.Equal(0, line.GetSelected(new Point(55, 28), 3, 1, ref hit));
			Assert.Same(line, hit);
			// Inside the bounding box but 10 units off the line.
			Assert.Equal(-1, line.GetSelected(new Point(55, 35), 3, 1, ref hit));
			Assert.Null(hit);
			// No flag in common.
			Assert.Equal(-1, line.GetSelected(new Point(55, 25), 3, 16, ref hit));
		}

		[Fact]
		public void BaseArray_PicksTopmostAndFilledPolylineInside()
		{
			Polyline square = new Polyline(1, Color.Black, Color.Red, Color.Gray, Color.Pink, true, 1, "sq");
			square.AddPoint(new Point(0, 0));
			square.AddPoint(new Point(100, 0));
			square.AddPoint(new Point(100, 100));
			square.AddPoint(new Point(0, 100));
			Line diagonal = new Line(new Point(0, 0), new Point(100, 100));

			BaseArray array = new BaseArray();
			array.Add(square);
			array.Add(diagonal);

			CBase hit = null;
			Assert.Equal(1, array.GetSelected(new Point(50, 50), 2, 1, ref hit));
			Assert.Same(diagonal, hit);
			Assert.Equal(0, array.GetSelected(new Point(80, 20), 2, 1, ref hit));
			Assert.Same(square, hit);
			Assert.Equal(-1, array.GetSelected(new Point(150, 50), 2, 1, ref hit));
			Assert.Null(hit);
		}
	}
}
