/*
 * Represents a circle as a drawable, selectable graphic object with a centre, radius, outline
 * width and optional fill. Every geometric value is kept in unzoomed model units; Draw multiplies
 * by the zoom factor, while GetBoundingRect and GetSelected work unscaled. Selected decides
 * whether the normal or the selection colours are used for both outline and fill. CreateCopy goes
 * through the copy constructor, so copies carry the same geometry, flags and colours.
 */
using System;
using System.Drawing;

using System.Drawing.Drawing2D;

using Dormebex.NBase.Objects;
 
namespace Dormebex.Nem_AktiveGrafik.Objects
{
    /// <summary>
	/// Summary description for Circle.
	/// </summary>
	public class Circle:CBase
	{
        /// <summary>
        /// Centre in model coordinates; Translation is the only member that moves it after
        /// construction.
        /// </summary>
        protected System.Drawing.Point m_centerpoint;
        protected int m_nRadius;
        /// <summary>
        /// Outline pen width in model units; Draw scales it by the zoom, so a width of 2 at zoom
        /// 1.5 gives a 3-unit pen.
        /// </summary>
        protected int m_nWidth;
        protected string m_sName;

        protected System.Drawing.Color m_FillColor;
        /// <summary>
        /// Fill colour used while Selected; only the constructors taking a SelFillColor argument
        /// set it.
        /// </summary>
        protected System.Drawing.Color m_SelFillColor;
        protected bool m_Filled;                        // Ausgefülltes Objekt

        /// <summary>
        /// When false, Draw skips the outline entirely, which gives a fill-only circle.
        /// </summary>
        protected bool m_bStroke;

        public int Width
        {
            get { return m_nWidth; }
            set { m_nWidth = value; }
        }
		public string GrObjektName
		{
			get{return m_sName;}
			set{m_sName = value;}
		}

        public System.Drawing.Color FillColor
        {
            get { return m_FillColor; }
            set { m_FillColor = value; }
        }

        public bool IsFilled
        {
            get { return m_Filled; }
            set { m_Filled = value; }
        }
        /// <summary>
        /// Outline-only circle: m_Filled is false, so neither fill colour is assigned.
        /// </summary>
        public Circle(System.Drawing.Point centerpoint, int radius, int width, System.Drawing.Color Color, System.Drawing.Color SelColor, int Flags, string idname)
            : base(Color, SelColor, Flags, idname)
        {
            m_centerpoint = centerpoint;
            m_nRadius = radius;
            m_nWidth = width;
            m_Filled = false;
            m_bStroke = true;
            m_sName = string.Empty;
        }
        /// <summary>
        /// Fill is switched by the fill argument; m_SelFillColor is not assigned by this
        /// constructor.
        /// </summary>
        public Circle(System.Drawing.Point centerpoint, int radius, int width, System.Drawing.Color Color, System.Drawing.Color SelColor, System.Drawing.Color FillColor,
            int Flags, bool fill, string idname)
            : base(Color, SelColor, Flags, idname)
        {
            m_centerpoint = centerpoint;
            m_nRadius = radius;
            m_nWidth = width;
            m_Filled = fill;
            m_FillColor = FillColor;
            m_bStroke = true;
            m_sName = string.Empty;
        }
        /// <summary>
        /// Delegates with Flags fixed at 1.
        /// </summary>
        public Circle(System.Drawing.Point centerpoint, int radius, int width, System.Drawing.Color Color, System.Drawing.Color SelColor, string idname)
			: this(centerpoint, radius, width, Color, SelColor, 1, idname)
		{
            
        }
        /// <summary>
        /// The fill is always on here; bStroke decides whether an outline is drawn on top of it.
        /// </summary>
        public Circle(System.Drawing.Point centerpoint, int radius, int width, System.Drawing.Color Color, System.Drawing.Color SelColor, 
            System.Drawing.Color FillColor, System.Drawing.Color SelFillColor,
            bool bStroke, int Flags, string idname)
            : base(Color, SelColor, Flags, idname)
        {
            m_centerpoint = centerpoint;
            m_nRadius = radius;
            m_nWidth = width;
            m_sName = string.Empty;

            m_FillColor = FillColor;
            m_SelFillColor = SelFillColor;
            m_Filled = true;
            m_bStroke = bStroke;
        }
        /// <summary>
        /// Same as the constructor above, with Flags fixed at 1.
        /// </summary>
        public Circle(System.Drawing.Point centerpoint, int radius, int width, System.Drawing.Color Color, System.Drawing.Color SelColor,
            System.Drawing.Color FillColor, System.Drawing.Color SelFillColor, bool bStroke, string idname)
            : this(centerpoint, radius, width, Color, SelColor, FillColor, SelFillColor, bStroke, 1, idname)
        {

        }
        /// <summary>
        /// The fill colours are copied only from a filled source; otherwise they keep their default
        /// values, which Draw never reads because it fills only when m_Filled is set.
        /// </summary>
        public Circle(Circle Circle)
            : base(Circle)
        {
            m_centerpoint = Circle.m_centerpoint;
            m_nRadius = Circle.m_nRadius;
            m_nWidth = Circle.m_nWidth;
            m_sName = Circle.m_sName;
            if (Circle.m_Filled)
            {
                m_FillColor = Circle.m_FillColor;
                m_SelFillColor = Circle.m_SelFillColor;
            }
            m_Filled = Circle.m_Filled;
            m_bStroke = Circle.m_bStroke;
        }

        public override CBase CreateCopy()
        {
            return new Circle(this);
        }
        public System.Drawing.Point CenterPoint
        {
            get{return m_centerpoint;}
        }
        public int Radius
        {
            get{return m_nRadius;}
        }

        /// <summary>
        /// Bounding square of the circle, e.g. centre (10,20) and radius 5 give X=5, Y=15,
        /// Width=Height=10; the pen width is not included.
        /// </summary>
        public override void GetBoundingRect(ref Rectangle rect)
        {
            rect.X=m_centerpoint.X - m_nRadius;
            rect.Y=m_centerpoint.Y - m_nRadius;
            rect.Width=2*m_nRadius;
            rect.Height=2*m_nRadius;
        }

        public override void DrawFilling(System.Drawing.Graphics Graphics, float fZoom)
        {

        }

		/// <summary>
		/// Builds the bounding square scaled by fZoom, e.g. centre (10,20), radius 5 and zoom 2
		/// give (10,30,20,20). The outline is drawn before the fill, so a fill covers the inner
		/// half of the stroke.
		/// </summary>
		public override void Draw(System.Drawing.Graphics graphics, float fZoom) 
		{
            System.Drawing.RectangleF rect = new System.Drawing.RectangleF((m_centerpoint.X - m_nRadius) * fZoom,
                (m_centerpoint.Y - m_nRadius) * fZoom,
                2 * m_nRadius * fZoom, 2 * m_nRadius * fZoom);

            if (m_bStroke)
            {
                System.Drawing.Color c;
                c = Selected == false ? Color : SelColor;

                System.Drawing.Pen p = new System.Drawing.Pen(c, m_nWidth * fZoom);
                graphics.DrawEllipse(p, rect);
                p.Dispose();
            }

            if (m_Filled)
            {
                System.Drawing.Color c;
                c = Selected == false ? this.m_FillColor : this.m_SelFillColor;

                System.Drawing.SolidBrush brush = new System.Drawing.SolidBrush(c);
                graphics.FillEllipse(brush, rect);
                brush.Dispose();
            }

		}

		/// <summary>
		/// Returns 0 and sets Base to this on a hit, otherwise -1 with Base null. A hit needs at
		/// least one bit shared with the object's own Flags and bit 16 set in the request. The hit
		/// area is the circle's unzoomed bounding square, so the point must be given in model
		/// coordinates.
		/// </summary>
		public override int GetSelected(System.Drawing.Point point, int Tol, int Flags, ref CBase Base)
		{
			Base=null;

			if ((Flags & this.Flags)==0)
				return -1;

			if ((Flags & 16)==16)
			{
				System.Drawing.RectangleF rect = new System.Drawing.RectangleF(
					(float)(m_centerpoint.X-m_nRadius),
					(float)(m_centerpoint.Y-m_nRadius),
					(float)(2*m_nRadius),
					(float)(2*m_nRadius));

				System.Drawing.Region r = new Region(rect);

				bool sel=r.IsVisible(point);

				r.Dispose();

				if (sel)
				{
					Base=this;
					return 0;
				}
			}
			return -1;
		}

        /// <summary>
        /// Shifts only the centre; the radius and width stay the same.
        /// </summary>
        public void Translation(int trans_X, int trans_Y)
        {
            m_centerpoint.X += trans_X;
            m_centerpoint.Y += trans_Y;
        }
    }

}
