/*
 * Stores a dash pattern as paired pen-down and pen-up lengths and draws it as a horizontal black
 * line through a rectangle's vertical middle. AddStrokePair is the only way to add entries, so
 * both lists stay the same length.
 */
using System;
using System.Collections;
using System.Drawing;

namespace Dormebex.PropertyGrid
{
	public class DormerioStroke
	{
		private int id;
		ArrayList pendown;
		ArrayList penup;
		public DormerioStroke()
		{
			this.id = 0;
			this.pendown = new ArrayList();
			this.penup = new ArrayList();
		}
		public DormerioStroke(int _id):
			this()
		{
			this.id = _id;
		}
		public int ID
		{
			get {return id;}
			set {id = value;}
		}
		public int GetCount()
		{
			return pendown.Count;
		}
		public void AddStrokePair(double down, double up)
		{
			pendown.Add(down);
			penup.Add(up);
		}
		public double GetStrokeDown(int index)
		{
			// Indices at or past the end return 0.0 instead of throwing.
			if( index < pendown.Count )
				return (double)pendown[index];
			return 0.0;
		}
		public double GetStrokeUp(int index)
		{
			if( index < penup.Count )
				return (double)penup[index];
			return 0.0;
		}
		public void DrawStroke(Graphics gr, Rectangle rectToDraw, float scale)
		{
			Pen pen_draw;
			pen_draw = new Pen(Color.Black,1);
			float x;
			x = rectToDraw.Left;
			bool _done = false;
			// Repeats the whole pattern until the line passes the rectangle's right edge.
			do
			{
				float startX = x;
				for(int i=0; i < this.GetCount() && !_done; ++i)
				{
					PointF from_point, to_point;
					from_point = new PointF();
					to_point = new PointF();
					from_point.X = x;
					from_point.Y = (float)(rectToDraw.Top/2.0+rectToDraw.Bottom/2.0);

					to_point.X = from_point.X + (float)(scale*(this.GetStrokeDown(i)));
					// A dash that would overrun the right edge is clipped there, which ends
					// drawing.
					if( to_point.X > rectToDraw.Right)
					{
						to_point.X = rectToDraw.Right;
						_done = true;
					}
					to_point.Y = from_point.Y;
					gr.DrawLine(pen_draw, from_point, to_point);

					// Advance by the scaled dash plus the scaled gap; with scale 2, down 3 and up
					// 1, x moves by 8.
					x += (float)(scale*(this.GetStrokeDown(i))) + (float)(scale*(this.GetStrokeUp(i)));
					if( x > rectToDraw.Right)
					{
						_done = true;
					}
				}
				// If a full pass did not move x forward, as with an empty pattern or zero lengths,
				// stop instead of looping forever.
				if( !_done && x <= startX )
				{
					_done = true;
				}
			}
			while( !_done );
		}
	}
}
