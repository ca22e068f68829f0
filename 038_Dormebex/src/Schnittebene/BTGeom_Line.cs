using System;
using Dormebex.NBase.Objects;
using System.Drawing;
using Dormebex.Drawing;

namespace Dormebex.Schnittebene
{
    public class BTGeom_Line : CBase
    {
        protected Point3D m_startpoint;
        protected Point3D m_endpoint;

        protected Color m_LineColor;
        protected int m_nWidth;

        /// <summary>
        /// The same color is passed for both base-class color arguments, so the line looks alike
        /// whether selected or not unless the base changes them later.
        /// </summary>
        public BTGeom_Line(Point3D startpoint, Point3D endpoint, Color pcolor, int width) :
            base(pcolor, pcolor)
        {
            m_LineColor = pcolor;
            m_nWidth = width;                        
            m_startpoint = startpoint;
            m_endpoint = endpoint;
        }
        public BTGeom_Line(BTGeom_Line line) :
            base(line.m_LineColor, line.m_LineColor)
        {
            m_LineColor = line.m_LineColor;
            m_nWidth = line.m_nWidth;
            m_startpoint = line.m_startpoint;
            m_endpoint = line.m_endpoint;
        }
        /// <summary>
        /// Builds the copy through the copy constructor, which takes over color, width and both
        /// endpoints.
        /// </summary>
        public override CBase CreateCopy()
        {
            return new BTGeom_Line(this);
        }
        public Point3D StartPoint
        {
            get { return m_startpoint; }
        }
        public Point3D EndPoint
        {
            get { return m_endpoint; }
        }
        /// <summary>
        /// Projects the segment onto the X-Z plane and ignores Y; for example, start (2,·,5) and
        /// end (7,·,1) give X=2, Y=1, Width=5, Height=4.
        /// </summary>
        public override void GetBoundingRect(ref Rectangle rect)
        {
            rect.X = Math.Min(m_startpoint.X, m_endpoint.X);
            rect.Y = Math.Min(m_startpoint.Z, m_endpoint.Z);
            rect.Width = Math.Abs(m_endpoint.X - m_startpoint.X);
            rect.Height = Math.Abs(m_endpoint.Z - m_startpoint.Z);
        }
        public override void Draw(System.Drawing.Graphics Graphics, float fZoom)
        {
            Color pcolor = this.Selected ? this.SelColor : this.Color;
            // The pen width scales with the zoom, so width 2 at zoom 1.5 draws 3 units wide.
            Pen SelectedPen = new Pen(pcolor, m_nWidth * fZoom);
            // X maps to the horizontal axis and Z to the vertical one, both multiplied by the
            // zoom.
            Graphics.DrawLine(SelectedPen, fZoom * this.m_startpoint.X, fZoom * this.m_startpoint.Z,
                                           fZoom * this.m_endpoint.X, fZoom * this.m_endpoint.Z);
        }
        public override void DrawFilling(System.Drawing.Graphics Graphics, float fZoom)
        {
        }
    }
}
