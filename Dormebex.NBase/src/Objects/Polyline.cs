using System;
using System.Collections;
using System.Drawing;

using Dormebex.NBase.Geometry2D;

namespace Dormebex.NBase.Objects
{
	/// <summary>
	/// A chain of points in model units, open or closed. A filled polyline is closed and painted
	/// with FillColor (SelFillColor while selected) under its outline; a polyline without stroke
	/// shows its filling only.
	/// </summary>
	public class Polyline : CBase
	{
		protected ArrayList m_PointArray = new ArrayList();
		protected int m_nWidth;
		protected bool m_bClosed;
		protected bool m_Filled;
		protected bool m_bStroke;
		protected Color m_FillColor;
		protected Color m_SelFillColor;

		public Polyline(int width, bool closed, Color Color, Color SelColor, int Flags, string idname)
			: base(Color, SelColor, Flags, idname)
		{
			m_nWidth = width;
			m_bClosed = closed;
			m_Filled = false;
			m_bStroke = true;
			m_FillColor = Color;
			m_SelFillColor = SelColor;
		}

		public Polyline(int width, Color Color, Color SelColor, Color FillColor, Color SelFillColor, bool bStroke, int Flags, string idname)
			: base(Color, SelColor, Flags, idname)
		{
			m_nWidth = width;
			m_bClosed = true;
			m_Filled = true;
			m_bStroke = bStroke;
			m_FillColor = FillColor;
			m_SelFillColor = SelFillColor;
		}

		public Polyline(Polyline polyline)
			: base(polyline)
		{
			foreach (Point point in polyline.m_PointArray)
				m_PointArray.Add(new Point(point.X, point.Y));
			m_nWidth = polyline.m_nWidth;
			m_bClosed = polyline.m_bClosed;
			m_Filled = polyline.m_Filled;
			m_bStroke = polyline.m_bStroke;
			m_FillColor = polyline.m_FillColor;
			m_SelFillColor = polyline.m_SelFillColor;
		}

		public override CBase CreateCopy()
		{
			return new Polyline(this);
		}

		public int AddPoint(Point point)
		{
			return m_PointArray.Add(point);
		}

		public ArrayList PointArray
		{
			get { return m_PointArray; }
		}

		public int Width
		{
			get { return m_nWidth; }
			set { m_nWidth = value; }
		}

		public bool Closed
		{
			get { return m_bClosed; }
			set { m_bClosed = value; }
		}

		public bool IsFilled
		{
			get { return m_Filled; }
			set { m_Filled = value; }
		}

		public Color FillColor
		{
			get { return m_FillColor; }
			set { m_FillColor = value; }
		}

		public Color SelFillColor
		{
			get { return m_SelFillColor; }
			set { m_SelFillColor = value; }
		}

		public override void GetBoundingRect(ref Rectangle rect)
		{
			if (m_PointArray.Count == 0)
			{
				rect = Rectangle.Empty;
				return;
			}
			Point min = (Point)m_PointArray[0];
			Point max = min;
			foreach (Point point in m_PointArray)
			{
				min.X = Math.Min(min.X, point.X);
				min.Y = Math.Min(min.Y, point.Y);
				max.X = Math.Max(max.X, point.X);
				max.Y = Math.Max(max.Y, point.Y);
			}
			rect.X = min.X;
			rect.Y = min.Y;
			rect.Width = max.X - min.X;
			rect.Height = max.Y - min.Y;
		}

		private PointF[] ZoomedPoints(float fZoom)
		{
			PointF[] points = new PointF[m_PointArray.Count];
			for (int i = 0; i < m_PointArray.Count; i++)
			{
				Point p = (Point)m_PointArray[i];
				points[i] = new PointF(p.X * fZoom, p.Y * fZoom);
			}
			return points;
		}

		/// <summary>
		/// The filling is painted here, before the outline, so that a group (which calls Draw
		/// only) shows it too.
		/// </summary>
		public override void Draw(Graphics Graphics, float fZoom)
		{
			if (m_PointArray.Count < 2)
				return;
			PointF[] points = ZoomedPoints(fZoom);
			if (m_Filled && m_PointArray.Count > 2)
			{
				SolidBrush brush = new SolidBrush(Selected == false ? m_FillColor : m_SelFillColor);
				Graphics.FillPolygon(brush, points);
				brush.Dispose();
			}
			if (m_bStroke)
			{
				Pen pen = new Pen(Selected == false ? Color : SelColor, m_nWidth * fZoom);
				if (m_bClosed || m_Filled)
					Graphics.DrawPolygon(pen, points);
				else
					Graphics.DrawLines(pen, points);
				pen.Dispose();
			}
		}

		/// <summary>
		/// A filled polyline is picked anywhere inside it; any polyline within Tol plus half the
		/// pen width of one of its segments.
		/// </summary>
		public override int GetSelected(Point point, int Tol, int Flags, ref CBase Base)
		{
			Base = null;
			if ((Flags & this.Flags) == 0 || m_PointArray.Count == 0)
				return -1;

			int n = m_PointArray.Count;
			if (m_Filled && n > 2)
			{
				double[] points = new double[2 * (n + 1)];
				for (int i = 0; i <= n; i++)
				{
					Point p = (Point)m_PointArray[i % n];
					points[2 * i] = p.X;
					points[2 * i + 1] = p.Y;
				}
				if (LKPoint.IsPointInPolygon(points, points.Length, point.X, point.Y, 0.001) > 0)
				{
					Base = this;
					return 0;
				}
			}

			int segments = (m_bClosed || m_Filled) ? n : n - 1;
			for (int i = 0; i < Math.Max(segments, 1); i++)
			{
				Point a = (Point)m_PointArray[i];
				Point b = (Point)m_PointArray[(i + 1) % n];
				if (LKPoint.DistancePointSegment(point.X, point.Y, a.X, a.Y, b.X, b.Y) <= Tol + m_nWidth / 2.0)
				{
					Base = this;
					return 0;
				}
			}
			return -1;
		}

		public void Translation(int trans_X, int trans_Y)
		{
			for (int i = 0; i < m_PointArray.Count; i++)
			{
				Point p = (Point)m_PointArray[i];
				m_PointArray[i] = new Point(p.X + trans_X, p.Y + trans_Y);
			}
		}
	}
}
