using System.Drawing;
using Dormebex.NBase.Document;
using Dormebex.NBase.View;
using Xunit;

namespace Dormebex.NBase.Tests
{
	public class DocumentViewTests
	{
		private class TestDoc : BaseDoc
		{
			public void SetRect(Rectangle r) { m_rectDoc = r; }
		}

		private class TestView : BaseView
		{
			public int Updates;
			public override void OnUpdate() { Updates++; base.OnUpdate(); }
			public float Fit { get { return m_fInitZoom; } }
		}

		[Fact]
		public void UpdateAllViews_FitsEveryViewButTheSender()
		{
			TestDoc doc = new TestDoc();
			TestView v1 = new TestView { Size = new Size(200, 100), Document = doc };
			TestView v2 = new TestView { Size = new Size(100, 100), Document = doc };
			doc.m_ViewList.Add(v1);
			doc.m_ViewList.Add(v2);
			doc.SetRect(new Rectangle(0, 0, 400, 100));

			doc.UpdateAllViews(v2);
			Assert.Equal(1, v1.Updates);
			Assert.Equal(0, v2.Updates);
			// The wider side limits the fit: 200 pixels over 400 units.
			Assert.Equal(0.5f, v1.Fit);

			doc.UpdateAllViews(null);
			Assert.Equal(2, v1.Updates);
			Assert.Equal(0.25f, v2.Fit);

			doc.DeleteContents();
			doc.UpdateAllViews(null);
			Assert.Equal(0f, v1.Fit);
		}

		[Fact]
		public void PrepareWindow_CentresDocumentWithYUp()
		{
			TestDoc doc = new TestDoc();
			TestView view = new TestView { Size = new Size(200, 100), Document = doc };
			doc.m_ViewList.Add(view);
			doc.SetRect(new Rectangle(0, 0, 400, 100));
			doc.UpdateAllViews(null);

			using (Bitmap bmp = new Bitmap(1, 1))
			{
				Graphics g = Graphics.FromImage(bmp);
				view.PrepareWindow(ref g);
				// Model points are drawn multiplied by the zoom (0.5): the centre (200, 50) goes to
				// the client centre; the 50 pixels high picture leaves 25 above the top edge y = 100.
				PointF[] p = { new PointF(200 * 0.5f, 50 * 0.5f), new PointF(0, 100 * 0.5f) };
				g.Transform.TransformPoints(p);
				Assert.Equal(new PointF(100, 50), p[0]);
				Assert.Equal(new PointF(0, 25), p[1]);
				g.Dispose();
			}
		}
	}
}
