using System;
using System.Drawing;

using Dormebex.NBase.Geometry2D;

namespace Dormebex.NBase.Objects
{
	/// <summary>
	/// A straight line from a start point to an end point in model units, drawn with a pen of
	/// m_nWidth model units (0 is the thinnest pen).
	/// </summary>
	public class Line : CBase
	{
		protected Point m_startpoint;
		protected Point m_endpoint;
		protected int m_nWidth;

		public Line(Point startpoint, Point endpoint, int width, Color Color, Color SelColor, int Flags, string idname)
			: base(Color, SelColor, Flags, idname)
		{
			m_startpoint = startpoint;
			m_endpoint = endpoint;
			m_nWidth = width;
		}

		public Line(Point startpoint, Point endpoint, int width, Color Color, Color SelColor, string idname)
			: this(startpoint, endpoint, width, Color, SelColor, 1, idname)
		{
		}

		public Line(Point startpoint, Point endpoint, int width, Color Color, Color SelColor)
			: this(startpoint, endpoint, width, Color, SelColor, 1, string.Empty)
		{
		}

		/// <summary>
		/// A thin black line.
		/// </summary>
		public Line(Point startpoint, Point endpoint)
			: this(startpoint, endpoint, 0, Color.Black, Color.Black, 1, string.Empty)
		{
		}

		public Line(Line line)
			: base(line)
		{
			m_startpoint = line.m_startpoint;
			m_endpoint = line.m_endpoint;
			m_nWidth = line.m_nWidth;
		}

		public override CBase CreateCopy()
		{
			return new Line(this);
		}

		public Point StartPoint
		{
			get { return m_startpoint; }
			set { m_startpoint = value; }
		}

		public Point EndPoint
		{
			get { return m_endpoint; }
			set { m_endpoint = value; }
		}

		public int Width
		{
			get { return m_nWidth; }
			set { m_nWidth = value; }
		}

		public override void GetBoundingRect(ref Rectangle rect)
		{
			rect.X = Math.Min(m_startpoint.X, m_endpoint.X);
			rect.Y = Math.Min(m_startpoint.Y, m_endpoint.Y);
			rect.Width = Math.Abs(m_endpoint.X - m_startpoint.X);
			rect.Height = Math.Abs(m_endpoint.Y - m_startpoint.Y);
		}

		public override void Draw(Graphics Graphics, float fZoom)
		{
			Color c = Selected == false ? Color : SelColor;
			Pen pen = new Pen(c, m_nWidth * fZoom);
			Graphics.DrawLine(pen, m_startpoint.X * fZoom, m_startpoint.Y * fZoom, m_endpoint.X * fZoom, m_endpoint.Y * fZoom);
			pen.Dispose();
		}

		/// <summary>
		/// Picks when point lies within Tol plus half the pen width of the segment.
		/// </summary>
		public override int GetSelected(Point point, int Tol, int Flags, ref CBase Base)
		{
			Base = null;
			if ((Flags & this.Flags) == 0)
				return -1;
			double dist = LKPoint.DistancePointSegment(point.X, point.Y, m_startpoint.X, m_startpoint.Y, m_endpoint.X, m_endpoint.Y);
			if (dist <= Tol + m_nWidth / 2.0)
			{
				Base = this;
				return 0;
			}
			return -1;
		}

		public void Translation(int trans_X, int trans_Y)
		{
			m_startpoint.X += trans_X;
			m_startpoint.Y += trans_Y;
			m_endpoint.X += trans_X;
			m_endpoint.Y += trans_Y;
		}
	}
}
