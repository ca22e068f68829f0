using System;
using System.Collections;
using System.ComponentModel;

using Dormebex.Geometry;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// A reference point on an outline: its coordinates, and which of the nine points of the
	/// outline's bounding box it is (or RefPointType_ByCoordinates). m_drawPoints holds the outline
	/// as pairs of Point3D, one pair per line.
	/// </summary>
	[TypeConverter(typeof(Dormebex.SyvoLix.Converters.RefPoint_Converter))]
	public class RefPoint_Data
	{
		/// <summary>
		/// Snap distance in pixels of the drawing.
		/// </summary>
		public const double ATTRACTION_PIXELS = 8.0;

		public RefPointType m_Type;
		public ArrayList m_drawPoints;
		private double m_Coord_X;
		private double m_Coord_Y;

		public RefPoint_Data() : this(RefPointType.RefPointType_ByCoordinates)
		{
		}

		public RefPoint_Data(RefPointType type)
		{
			m_Type = type;
			m_drawPoints = new ArrayList();
			m_Coord_X = 0.0;
			m_Coord_Y = 0.0;
		}

		public RefPoint_Data(RefPoint_Data orig)
		{
			m_Type = orig.m_Type;
			m_drawPoints = new ArrayList(orig.m_drawPoints);
			m_Coord_X = orig.m_Coord_X;
			m_Coord_Y = orig.m_Coord_Y;
		}

		public double Coord_X
		{
			get { return m_Coord_X; }
			set { m_Coord_X = value; }
		}

		public double Coord_Y
		{
			get { return m_Coord_Y; }
			set { m_Coord_Y = value; }
		}

		/// <summary>
		/// Snaps the point to the nearest of the nine bounding-box points, or else to the nearest
		/// outline corner, when it lies within ATTRACTION_PIXELS pixels (scale = model units per
		/// pixel). The type says which box point was taken; any other point is by coordinates.
		/// </summary>
		public void PointAttraction(double scale)
		{
			m_Type = RefPointType.RefPointType_ByCoordinates;
			if (m_drawPoints.Count == 0)
				return;

			double minX = double.MaxValue, maxX = double.MinValue, minY = double.MaxValue, maxY = double.MinValue;
			foreach (Point3D p in m_drawPoints)
			{
				minX = Math.Min(minX, p.X); maxX = Math.Max(maxX, p.X);
				minY = Math.Min(minY, p.Y); maxY = Math.Max(maxY, p.Y);
			}
			double midX = (minX + maxX) / 2.0;
			double midY = (minY + maxY) / 2.0;
			double limit = ATTRACTION_PIXELS * Math.Abs(scale);

			double[,] box = {
				{ minX, minY }, { minX, midY }, { minX, maxY },
				{ midX, minY }, { midX, midY }, { midX, maxY },
				{ maxX, minY }, { maxX, midY }, { maxX, maxY } };
			double best = limit;
			int bestBox = -1;
			for (int i = 0; i < 9; i++)
			{
				double d = Distance(box[i, 0], box[i, 1]);
				if (d <= best)
				{
					best = d;
					bestBox = i;
				}
			}
			if (bestBox >= 0)
			{
				m_Coord_X = box[bestBox, 0];
				m_Coord_Y = box[bestBox, 1];
				m_Type = (RefPointType)(bestBox + 1);
				return;
			}

			best = limit;
			bool found = false;
			Point3D corner = new Point3D();
			foreach (Point3D p in m_drawPoints)
			{
				double d = Distance(p.X, p.Y);
				if (d <= best)
				{
					best = d;
					corner = p;
					found = true;
				}
			}
			if (found)
			{
				m_Coord_X = corner.X;
				m_Coord_Y = corner.Y;
			}
		}

		private double Distance(double x, double y)
		{
			return Math.Sqrt((x - m_Coord_X) * (x - m_Coord_X) + (y - m_Coord_Y) * (y - m_Coord_Y));
		}
	}
}
