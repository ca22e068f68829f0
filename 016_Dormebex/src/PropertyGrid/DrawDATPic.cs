/*
 * Reads the elements of a named INI section into a list of lines and arcs, then paints them
 * scaled, centred and mirrored in Y into a target rectangle. ReadElemente must run before Paint or
 * GetBitmap: it fills the element list and sets the bounding rectangle that SetTransformation
 * later uses, and it reloads only when the section name changes. Each element carries a line type,
 * which it maps to a dash style, and a colour number, which SetPen looks up in the shared colour
 * table. A single pen is restyled per element, and DAT_Line and DAT_Circle each supply their own
 * bounds and drawing.
 */
using System;
using System.Globalization;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Collections;

using Dormebex.Interfaces;

namespace Dormebex.PropertyGrid
{
	/// <summary>
	/// Zeichnet die Zeichnung mittig in das im Aufruf übergebene Rechteck
	/// und erhält dabei die Höhen-Breiten-Proportionen aufrecht.
	/// Die Zeichnung wird etwas verkleinert
	/// und darum außerhalb eine Zone (20% der größeren Abmessung) gelassen.
	/// Das explizite Zeichenangabenkoordinatensystem wird in Y-Richtung gespiegelt.
	/// </summary>
	public class DrawDATPicture
	{
        private string m_strFileName = string.Empty;
        private string m_strFormName = string.Empty;
        /// <summary>
        /// When true, ReadElemente adds a small full circle at the start point after the bounds are
        /// fixed.
        /// </summary>
        private bool m_bWithStartPoint = true;		// Startpunkt zeichnen true/false
        /// <summary>
        /// Set by ReadElemente, either from the section's Abm key or from the union of element
        /// bounds; SetTransformation scales from it.
        /// </summary>
        private RectangleF m_boudingRect = RectangleF.Empty;
        private ArrayList m_DAT_Elemente = new ArrayList();
        /// <summary>
        /// Shared by all elements; SetPen changes only its colour and dash style before each
        /// element is drawn.
        /// </summary>
        private Pen m_Pen = new Pen(Color.DarkBlue);
        private static NumberFormatInfo m_InvariantInfo = NumberFormatInfo.InvariantInfo;

        /// <summary>
        /// Indexed by ColorNr - 1, so colour numbers 1 to 8 select these eight entries; the
        /// start-point circle uses 6, which gives Red.
        /// </summary>
        private static Array drawColor = new Color[] {
            Color.DarkBlue, Color.Green, Color.DarkGreen,
            Color.Yellow, Color.Black, Color.Red,
            Color.White, Color.DarkGray
        };


        public DrawDATPicture(string FileName, bool withStartPoint)
		{
            m_strFileName = FileName;
            m_bWithStartPoint = withStartPoint;
		}

		/// <summary>
		/// Liest die Elemente des angegebenen Abschnitts aus der INI-Datei,
        /// sofern sich der Form-Name geändert hat.
		/// </summary>
		public void ReadElemente(string FormName) {
            // Comparing with the stored name makes repeated calls for the same section do nothing,
            // so the file is read again only on a change of section.
            if (m_strFormName.CompareTo(FormName) != 0) {

                m_strFormName = FormName;
                m_DAT_Elemente.Clear();

                IniFile fMgr = new IniFile(m_strFileName);

                string ch = ",";
                char[] sep = ch.ToCharArray();

                string lb_Ele = "Ele";
                int nr = 1;

                float objTransX = 0;
                float objTransY = 0;

                // Reads Ele1, Ele2 and so on until the first empty value, then reads the plain key
                // Auto once. Later reads use "Auto" plus the still-running counter, and the first
                // empty one ends the loop. For example, if Ele3 is empty, Auto is read next, then
                // Auto4.
                while (true) {
                    string ele = fMgr.IniReadValueStr(FormName, lb_Ele + (nr++).ToString());
                    if (ele == "") {
                        if (lb_Ele == "Ele") {
                            lb_Ele = "Auto";
                            ele = fMgr.IniReadValueStr(FormName, lb_Ele);
                            if (ele == "") {
                                break;
                            }
                        }
                        else {
                            break;
                        }
                    }

                    string[] split_ele = ele.Split(sep);

                    // nr is incremented after the first read, so it is 2 only on the first pass:
                    // the start point comes from Ele1, or from Auto when Ele1 is missing. For a
                    // seven-field arc, it moves by the radius in field 6 along the angle in field
                    // 4, which is in radians, giving the arc's start point.
                    if(nr == 2) { // Startpunkt aus dem ersten Element
                        objTransX = Convert.ToSingle(split_ele[2], m_InvariantInfo);
                        objTransY = Convert.ToSingle(split_ele[3], m_InvariantInfo);
	        	        if (split_ele.Length == 7) {
				            float r = Convert.ToSingle(split_ele[6], m_InvariantInfo);
				            float w = Convert.ToSingle(split_ele[4], m_InvariantInfo);
                            objTransX += r * (float)Math.Cos(w);
                            objTransY += r * (float)Math.Sin(w);
                        }
                    }

                    // The field count decides the element: 6 gives a line from (2,3) to (4,5), 7
                    // gives an arc, and 5 gives a cross marker with centre (2,3) and half size 4.
                    // Entries with any other count are skipped.
                    if (split_ele.Length == 6) {
                        AddLine(Convert.ToInt32(  split_ele[0], m_InvariantInfo),
                                Convert.ToInt32(  split_ele[1], m_InvariantInfo),
                                Convert.ToSingle( split_ele[2], m_InvariantInfo),
                                Convert.ToSingle( split_ele[3], m_InvariantInfo),
                                Convert.ToSingle( split_ele[4], m_InvariantInfo),
                                Convert.ToSingle( split_ele[5], m_InvariantInfo)
                                );
                    }
                    else if (split_ele.Length == 7) {
                        AddCircle(Convert.ToInt32(  split_ele[0], m_InvariantInfo),
                                    Convert.ToInt32(  split_ele[1], m_InvariantInfo),
                                    Convert.ToSingle( split_ele[2], m_InvariantInfo),
                                    Convert.ToSingle( split_ele[3], m_InvariantInfo),
                                    Convert.ToSingle( split_ele[4], m_InvariantInfo),
                                    Convert.ToSingle( split_ele[5], m_InvariantInfo),
                                    Convert.ToSingle( split_ele[6], m_InvariantInfo)
                                    );
                    }
                    else if (split_ele.Length == 5) {
                        int lineType   = Convert.ToInt32(  split_ele[0], m_InvariantInfo);
                        int colorNr    = Convert.ToInt32(  split_ele[1], m_InvariantInfo);
				        float xa = Convert.ToSingle( split_ele[2], m_InvariantInfo);
				        float ya = Convert.ToSingle( split_ele[3], m_InvariantInfo);
				        float r  = Convert.ToSingle( split_ele[4], m_InvariantInfo);
                        // Auto entries also get two diagonals at 0.8 r. For example, xa=10, ya=0,
                        // r=5 gives lines from 5 to 15 and from -5 to 5, plus diagonals from
                        // (6,-4) to (14,4). Ele entries get only the plus.
                        if (lb_Ele == "Auto") {
                            float r2 = r * 0.8f;
                            AddLine(lineType, colorNr, xa-r,  ya,   xa+r,  ya);
                            AddLine(lineType, colorNr, xa,  ya-r,   xa,  ya+r);
                            AddLine(lineType, colorNr, xa-r2, ya-r2,   xa+r2,  ya+r2);
                            AddLine(lineType, colorNr, xa+r2, ya-r2,   xa-r2,  ya+r2);
                        }
                        else {
                            AddLine(lineType, colorNr, xa-r, ya, xa+r,  ya);
                            AddLine(lineType, colorNr, xa, ya-r, xa,  ya+r);
                        }
                    }
                }

                if (m_DAT_Elemente.Count > 0) {

                    // Abm holds min x, min y, max x, max y. For example, "0,0,100,50" gives a
                    // rectangle at (0,0) of size 100 by 50.
                    string lb_Abm = fMgr.IniReadValueStr(FormName, "Abm");
                    if (lb_Abm != "") {
                        string[] split_abm = lb_Abm.Split(sep);
                        PointF ptf = new PointF(Convert.ToSingle(split_abm[0], m_InvariantInfo),
                            Convert.ToSingle(split_abm[1], m_InvariantInfo));
                        float width = Convert.ToSingle(split_abm[2], m_InvariantInfo) - ptf.X;
                        float heigt = Convert.ToSingle(split_abm[3], m_InvariantInfo) - ptf.Y;
                        m_boudingRect = new RectangleF(ptf, new SizeF(width, heigt));
                    }
                    else {
                        m_boudingRect = this.GetBoudingRect();
                    }

                    // The marker radius is 1/50 of the larger bounds side. It is added after the
                    // bounds are set, so it never widens them. AddCircle passes start angle 0, end
                    // angle 2π and radius cutsize, which gives a full solid circle.
                    if (m_bWithStartPoint) {
                        float cutsize = (Math.Max(m_boudingRect.Height, m_boudingRect.Width))/50;
                        AddCircle(1, 6, objTransX, objTransY, 0.0f, (float)(2.0*Math.PI), cutsize);
                    }
                }
            }
        }

		public void AddLine(int lineType, int colorNr, float xa, float ya, float xe, float ye) {
            m_DAT_Elemente.Add(new DAT_Line(lineType, colorNr, xa, ya, xe, ye));
		}

		/// <summary>
		/// The arguments go on in order, and DAT_Circle reads them as x, y, start angle, end angle,
		/// radius. So here r is the start angle and we is the radius, both angles in radians.
		/// </summary>
		public void AddCircle(int lineType, int colorNr, float x, float y, float r, float wa, float we) {
            m_DAT_Elemente.Add(new DAT_Circle(lineType, colorNr, x, y, r, wa, we));
		}

        /// <summary>
        /// Starts from the first element's own rectangle so that the empty rectangle at the origin
        /// is never part of the union.
        /// </summary>
        private RectangleF GetBoudingRect() {
            RectangleF br = RectangleF.Empty;
            if (m_DAT_Elemente.Count > 0) {
                br = ((DAT_Element)m_DAT_Elemente[0]).GetBoudingRect();
                foreach (DAT_Element e in m_DAT_Elemente) {
                    br = RectangleF.Union(br, e.GetBoudingRect());
                }
            }
            return br;
        }

        /// <summary>
        /// Grows the bounds by 20% of the larger side on each side and takes the smaller axis ratio
        /// to keep proportions. Half the spare room on the other axis goes before the drawing. For
        /// example, a 100 by 50 box in 200 by 200 pixels gives ratio 2 and a top margin of 50 px,
        /// so the drawing spans y 50 to 150.
        /// </summary>
        private void SetTransformation(Graphics gr, Rectangle rectToDraw)
        {
            RectangleF bbox = m_boudingRect;

            float infl = Math.Max(bbox.Height, bbox.Width) * 0.20f;
            bbox.Inflate(infl,infl);

            float ratioWidth  = rectToDraw.Width  / bbox.Width;
            float ratioHeight = rectToDraw.Height / bbox.Height;
            float ratio = Math.Min(ratioWidth, ratioHeight);
            // Keeps the scale positive, for example when the target rectangle has zero width or
            // height.
            ratio = Math.Max(0.000001f, ratio);

            if (ratioWidth > ratioHeight) {
                float xHalbZwischenraum = (ratioWidth - ratioHeight)/2 * bbox.Width;
                // Subtracting Height+Y moves the box's top (max Y) to zero, so after the negative
                // Y scale it lands at the top edge.
                gr.TranslateTransform(xHalbZwischenraum/ratio - bbox.X, -(bbox.Height+bbox.Y));
            }
            else {
                float yHalbZwischenraum = (ratioHeight - ratioWidth)/2 * bbox.Height;
                gr.TranslateTransform(- bbox.X, -(yHalbZwischenraum/ratio + (bbox.Height+bbox.Y)));
            }
            // Skalierung der gesamten Zeichnung und
            // Spiegelung (negative y-Werte oberhalb der x-Achse)
            gr.ScaleTransform(ratio, -ratio, MatrixOrder.Append);
            // Appended last, so the shift to the rectangle origin is applied in pixels after
            // scaling.
            gr.TranslateTransform(rectToDraw.X, rectToDraw.Y, MatrixOrder.Append);
        }
        
		/// <summary>
		/// Zeichnet alle Elemente in das angegebene Rechteck.
		/// </summary>
		/// <param name="gr"></param>
		/// <param name="rectToDraw"></param>
		public void Paint(Graphics gr, Rectangle rectToDraw) {
            // With no elements, nothing is drawn and the Graphics transform stays as it was;
            // otherwise the transform set here stays on gr afterwards.
            if (m_DAT_Elemente.Count > 0) {
                SetTransformation(gr, rectToDraw);
                foreach (DAT_Element e in m_DAT_Elemente) {
                    SetPen(e);
                    e.Paint(gr, m_Pen);
                }
            }
		}

		/// <summary>
		/// Draws onto a new bitmap of the given size; ReadElemente must have loaded elements, or
		/// the bitmap stays blank.
		/// </summary>
		public Bitmap GetBitmap(Size imageSize) {
			Bitmap rvBitmap = new Bitmap(imageSize.Width, imageSize.Height);
			Graphics gr = Graphics.FromImage(rvBitmap);
			Rectangle rect = new Rectangle(new Point(0, 0), imageSize);
			Paint(gr, rect);
			return rvBitmap;
		}
        private void SetPen(DAT_Element element) {
            // A colour number outside 1 to 8 makes GetValue throw an IndexOutOfRangeException.
            // Setting only on change avoids needless pen updates.
            if (m_Pen.Color != (Color)drawColor.GetValue(element.ColorNr - 1)) {
                m_Pen.Color = (Color)drawColor.GetValue(element.ColorNr - 1);
            }
            if (m_Pen.DashStyle != element.PenDashStyle) {
                m_Pen.DashStyle = element.PenDashStyle;
            }
        }
    }

	abstract public class DAT_Element
	{
		private int m_LineType;
		private int m_ColorNr;

		abstract public RectangleF GetBoudingRect();
		abstract public void Paint(Graphics gr, Pen m_Pen);

		public DAT_Element(int lineType, int colorNr)
		{
			m_LineType = lineType;
			m_ColorNr = colorNr;
		}
        
        /// <summary>
        /// Line types 1 to 4 map to fixed dash styles; any other value falls through to DashDotDot.
        /// </summary>
        public DashStyle PenDashStyle {
            get {
                switch (m_LineType) {
                    case 1: return DashStyle.Solid;	    // durchgezogen
                    case 2: return DashStyle.Dash;	    // gestrichelt
                    case 3: return DashStyle.DashDot;   // Strich-Punkt
                    case 4: return DashStyle.Dot;       // Punkt
                }
                return DashStyle.DashDotDot;            // Strich-Punkt-Punkt
            }
        }

		public int ColorNr {
			get { return m_ColorNr; }
		}
	}

	public class DAT_Line : DAT_Element
	{
		private float m_xa;
		private float m_ya;
		private float m_xe;
		private float m_ye;

		public DAT_Line(int lineType, int colorNr, float xa, float ya, float xe, float ye) 
			: base(lineType, colorNr) {
			m_xa = xa; m_ya = ya; m_xe = xe; m_ye = ye;
		}

		/// <summary>
		/// An axis-parallel line gives zero width or height, and the union in DrawDATPicture still
		/// takes its coordinates into account.
		/// </summary>
		override public RectangleF GetBoudingRect() {
            RectangleF rect = new RectangleF(
                Math.Min(m_xa, m_xe), Math.Min(m_ya, m_ye),
                Math.Abs(m_xa - m_xe), Math.Abs(m_ya - m_ye));
			return rect;
		}

		override public void Paint(Graphics gr, Pen m_Pen) {
			gr.DrawLine(m_Pen, m_xa, m_ya, m_xe, m_ye);
		}
	}

	public class DAT_Circle : DAT_Element
	{
        private float m_x;
		private float m_y;
		private float m_r;
		private float m_wa;
		private float m_we;

        public DAT_Circle(int lineType, int colorNr, float x, float y, float wa, float we, float r) 
			: base(lineType, colorNr) {
			m_x = x; m_y = y; 
            // Converts radians to degrees for AddArc and DrawArc. m_we holds the sweep, end minus
            // start: for angles 0 and 2π, it starts at 0° and sweeps 360°.
            m_wa = wa * 360 / 2 / (float)Math.PI;
            m_we = we * 360 / 2 / (float)Math.PI - m_wa; 
			m_r = r;
		}

		override public RectangleF GetBoudingRect() {
            // Measures the arc through a GraphicsPath so that a partial arc reports only the
            // extent it covers, not the whole circle.
            GraphicsPath gp = new GraphicsPath();
            gp.AddArc(m_x - m_r, m_y - m_r, 2 * m_r, 2 * m_r, m_wa, m_we);
            RectangleF rect = gp.GetBounds();
            return rect;
        }

		override public void Paint(Graphics gr, Pen m_Pen) {
            gr.DrawArc(m_Pen, m_x - m_r, m_y - m_r, 2 * m_r, 2 * m_r, m_wa, m_we);
		}
	}
}
