/*
 * Draws a single line of text at a model point, rotated by an angle and placed by one of eight
 * anchor codes, with any other code centring it. Draw flips the vertical axis for the glyphs and
 * rotates the Graphics, then converts the anchor offset into that rotated frame. CalcPolygon
 * stores the rotated text box in m_Points, which GetSelected and GetBoundingRect then read.
 * Measuring for those two uses the window handle of the view in dwiew. UpdateTextString fills a
 * template kept in m_sText_init into the displayed m_sText.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;

using Dormebex.NBase.Geometry2D;
using Dormebex.NBase.Objects;

namespace Dormebex.Nem_AktiveGrafik.Objects
{
    /// <summary>
     /// Summary description for Text.
     /// </summary>
     public class Text : CBase
    {
        private string m_sText;		
        /// <summary>
        /// Template that UpdateTextString reads from; it is replaced only by the constructors and
        /// the AktText setter.
        /// </summary>
        private string m_sText_init;
        private Point m_Koor = new Point();
        private Font m_Font;
        /// <summary>
        /// Anchor code: 1 to 8 pick a corner or edge midpoint of the text box, and any other value
        /// centres it.
        /// </summary>
        private int m_lage = 0;
        private float m_Winkel = 0;
        /// <summary>
        /// When 1, Draw skips this text; GroupObject treats any non-zero value as an edit-box
        /// position.
        /// </summary>
        private int m_nEditBoxLoc = 0;
        protected string m_sName = string.Empty;

        #region Properties
        public string GrObjektName
        {
            get { return m_sName; }
            set { m_sName = value; }
        }
        public Point Koor
        {
            get { return m_Koor; }
            set { m_Koor = value; }
        }
        /// <summary>
        /// View whose window handle GetSelected and GetBoundingRect use to measure the text.
        /// </summary>
        public Dormebex.Nem_AktiveGrafik.View.AktG_View Dwiew
        {
            get { return dwiew; }
            set { dwiew = value; }
        }
        public Font TextFont
        {
            get { return m_Font; }
            set { m_Font = value; }
        }
        /// <summary>
        /// Sets the displayed text and the template together, so later UpdateTextString calls start
        /// from this value.
        /// </summary>
        public string AktText
        {
            get { return m_sText; }
            set
            {
                m_sText = value;
                m_sText_init = value;
            }
        }
        public float Winkel
        {
            get { return m_Winkel; }
            set { m_Winkel = value; }
        }
        public int EditBoxLoc
        {
            get { return m_nEditBoxLoc; }
            set { m_nEditBoxLoc = value; }
        }
        public int Align { get { return m_lage; } }
        #endregion

        private Dormebex.Nem_AktiveGrafik.View.AktG_View dwiew;

        /// <summary>
        /// Text box as five x,y pairs; the last pair repeats the first to close the polygon.
        /// </summary>
        private double[] m_Points = new double[10];
        /// <summary>
        /// Factor applied to the vertical part of the anchor offset in Draw.
        /// </summary>
        private float m_Abst = 1.0f;

        #region Constructors
        public Text(System.Drawing.Color color, System.Drawing.Color SelColor, System.Drawing.Font font, string text, System.Drawing.Point koor, int Flags, int lage,
            float win, string textID, float abst, string idname)
            : base(color, SelColor, Flags, idname)
        {
            m_Font = font;
            m_sText = text;
            m_sText_init = text;
            m_Koor = koor;
            m_lage = lage;
            m_Winkel = win;
            m_nEditBoxLoc = 0;
            m_sID_Object = textID;
            m_Abst = abst;
            m_sName = string.Empty;
        }
        public Text(System.Drawing.Color color, System.Drawing.Color SelColor, System.Drawing.Font font, string text, System.Drawing.Point koor, int Flags, int lage,
            float win, float abst, string idname)
            : base(color, SelColor, Flags, idname)
        {
            m_Font = font;
            m_sText = text;
            m_sText_init = text;
            m_Koor = koor;
            m_lage = lage;
            m_nEditBoxLoc = 0;
            m_Winkel = win;
            m_sID_Object = string.Empty;
            m_Abst = abst;
            m_sName = string.Empty;
        }
        /// <summary>
        /// Delegates with Flags fixed at 1, then sets the text ID and edit-box location.
        /// </summary>
        public Text(System.Drawing.Color color, System.Drawing.Color SelColor, System.Drawing.Font font, string text, System.Drawing.Point koor,
            int lage, float win, string textID, float abst, string idname, int editboxloc)
            : this(color, SelColor, font, text, koor, 1, lage, win, abst, idname)
        {
            m_sID_Object = textID;
            m_nEditBoxLoc = editboxloc;
        }
        /// <summary>
        /// The position and font are rebuilt rather than shared, while the view reference is
        /// shared.
        /// </summary>
        public Text(Text text)
            : base(text)
        {
            m_sText = text.m_sText;
            m_sText_init = text.m_sText_init;
            m_lage = text.m_lage;
            m_Winkel = text.m_Winkel;
            m_nEditBoxLoc = text.m_nEditBoxLoc;
            m_sID_Object = text.m_sID_Object;
            m_sName = text.m_sName;
            m_Abst = text.m_Abst;
            m_Koor = new System.Drawing.Point(text.m_Koor.X, text.m_Koor.Y);
            // The copied font always uses World units, whatever unit the source font used.
            m_Font = new System.Drawing.Font(text.m_Font.FontFamily, text.m_Font.Size, text.m_Font.Style, System.Drawing.GraphicsUnit.World);

            dwiew = text.Dwiew;
        }
        #endregion

        public override CBase CreateCopy()
        {
            return new Text(this);
        }

        #region Drawing

        public override void DrawFilling(Graphics Graphics, float fZoom)
        {

        }
        /// <summary>
        /// Draw applies the zoom to the font height and the anchor, but not to the rotation.
        /// </summary>
        public override void Draw(Graphics Graphics, float fZoom)
        {
            if (m_nEditBoxLoc == 1) return;

            Color c;
            c = Selected == false ? Color : SelColor;

            System.Drawing.SolidBrush brush = new SolidBrush(c);

            // The font size is the zoomed font height in World units, so the text scales with the
            // Graphics transform.
            System.Drawing.Font font = new System.Drawing.Font(m_Font.FontFamily, m_Font.Height * fZoom,
                m_Font.Style, GraphicsUnit.World);

            // The extra y flip mirrors glyph drawing vertically. Pre-flipping the anchor with the
            // same matrix maps it back to the zoomed model point.
            System.Drawing.Point point = new System.Drawing.Point((int)(m_Koor.X * fZoom), (int)(m_Koor.Y * fZoom));
            GraphicsState gState = Graphics.Save();
            Matrix kartInv = new Matrix(1.0f, 0, 0, -1.0f, 0, 0);
            // Set, not MultiplyTransform: under Mono (libgdiplus) multiplying in this flip on a window's
            // Graphics also flips its clip region away, and nothing is drawn.
            Matrix kartTransform = Graphics.Transform;
            kartTransform.Multiply(kartInv);
            Graphics.Transform = kartTransform;
            Point[] points = new Point[1];
            points[0] = point;
            kartInv.TransformPoints(points);
            StringFormat sFormat = new StringFormat();

            sFormat = StringFormat.GenericTypographic;
            string text = m_sText;
            // Only the part before the first "|" is shown; the rest belongs to the
            // UpdateTextString template.
            if (text.IndexOf("|") != -1)
            {
                text = text.Substring(0, text.IndexOf("|"));
            }
            // The size is measured with the flipped transform already in place, before any
            // rotation is applied.
            SizeF size = Graphics.MeasureString(text, font, points[0], sFormat);

            // The rotation is prepended to the transform, so the following offsets are expressed
            // in the rotated frame.
            Graphics.RotateTransform(m_Winkel);

            // w2 and h2 are the distances from the text's top-left corner to the anchor; by
            // default it is the centre.
            double w2 = size.Width / 2.0;
            double h2 = size.Height / 2.0;
            if (m_lage == 1)
            {
                w2 = 0;
                h2 = size.Height;
            }
            else if (m_lage == 2)
            {
                w2 = size.Width / 2;
                h2 = size.Height;
            } else if (m_lage == 3)
            {
                w2 = size.Width;
                h2 = size.Height;
            } else if (m_lage == 4)
            {
                w2 = size.Width;
                h2 = size.Height / 2;
            }
            else if (m_lage == 5)
            {
                w2 = size.Width;
                h2 = 0;
            }
            else if (m_lage == 6)
            {
                w2 = size.Width / 2;
                h2 = 0;
            }
            else if (m_lage == 7)
            {
                w2 = 0;
                h2 = 0;
            } else if (m_lage == 8)
            {
                w2 = 0;
                h2 = size.Height / 2;
            }

            // Example: angle 0, centred anchor, size 40x10 and flipped point (100,-50) give mod
            // (80,-55), which is drawn unchanged. For other angles, the length and angle of the
            // corner vector are taken, and the vector is turned back by the text angle to cancel
            // the rotation already set on the Graphics.
            double w = m_Winkel * System.Math.PI / 180;

            int mod_x = points[0].X - (int)(System.Math.Cos(w) * w2) + (int)(System.Math.Sin(w) * m_Abst * h2);
            int mod_y = points[0].Y - (int)(System.Math.Cos(w) * m_Abst * h2) - (int)(System.Math.Sin(w) * w2);
            double len = System.Math.Sqrt(mod_y * mod_y + mod_x * mod_x);
            double wi = System.Math.Atan2(mod_y, mod_x);
            wi += -m_Winkel * System.Math.PI / 180;
            double x = (System.Math.Cos(wi) * len);
            double y = (System.Math.Sin(wi) * len);
            points[0].X = (int)x;
            points[0].Y = (int)y;

            // Restoring gState discards the flip and rotation, so later objects draw with the
            // caller's transform.
            Graphics.DrawString(text, font, brush, points[0], sFormat);
            Graphics.Restore(gState);
        }

        #endregion

        #region Selection
        /// <summary>
        /// The text is measured in full, including any part after "|", and with the source font
        /// unzoomed, so the point must be in model coordinates.
        /// </summary>
        public override int GetSelected(Point point, int Tol, int Flags, ref CBase Base)
        {
            Graphics g = Graphics.FromHwnd(dwiew.Handle);

            Matrix kartInv = new Matrix(1.0f, 0, 0, -1.0f, 0, 0);
            g.MultiplyTransform(kartInv);

            SizeF size = g.MeasureString(m_sText, m_Font);
            g.Dispose();

            Base = null;

            if ((Flags & this.Flags) == 0)
                return -1;

            // Refreshes m_Points for the current size, angle and anchor before testing.
            CalcPolygon(size);

            // Tests the point against the five stored pairs with tolerance 0.001; a positive
            // result counts as a hit.
            if (LKPoint.IsPointInPolygon(m_Points, 10, point.X, point.Y, 0.001) > 0)
            {
                Base = this;
                return 0;
            }
            return -1;
        }

        #endregion

        /// <summary>
        /// The template is "A|B" or just "B". An empty txt with a "|" shows only "A". Otherwise B's
        /// "%1" is replaced by txt, or txt is appended. Example: "Off|U = %1 V" with "5" gives "U =
        /// 5 V", and "Temp: " with "20" gives "Temp: 20". The template itself is never changed, so
        /// repeated calls do not accumulate.
        /// </summary>
        public void UpdateTextString(string txt)
        {
            string part2 = m_sText_init;

            if (m_sText_init.IndexOf("|") != -1)
            {
                if (txt == string.Empty)
                {
                    m_sText = m_sText_init.Substring(0, m_sText_init.IndexOf("|"));
                    return;
                }
                int len = m_sText_init.Length;
                int pos = m_sText_init.IndexOf("|");
                part2 = m_sText_init.Substring(pos + 1, len - pos - 1);
            }

            if (part2.IndexOf("%1") != -1)
            {
                string text = part2;
                m_sText = text.Replace("%1", txt);
                return;
            }
            m_sText = part2 + txt;
        }
        /// <summary>
        /// Anchor offsets mirror those in Draw vertically (each h2 is the text height minus Draw's
        /// value), because the polygon is built in unflipped model coordinates. The angle is
        /// negated for the same reason.
        /// </summary>
        public void CalcPolygon(System.Drawing.SizeF size)
        {
            double w2 = size.Width / 2.0;
            double h2 = size.Height / 2.0;

            if (m_lage == 1)
            {
                w2 = 0;
                h2 = 0;
            }
            else if (m_lage == 2)
            {
                w2 = size.Width / 2;
                h2 = 0;
            }
            else if (m_lage == 3)
            {
                w2 = size.Width;
                h2 = 0;
            }
            else if (m_lage == 4)
            {
                w2 = size.Width;
                h2 = size.Height / 2;
            }
            else if (m_lage == 5)
            {
                w2 = size.Width;
                h2 = size.Height;
            }
            else if (m_lage == 6)
            {
                w2 = size.Width / 2;
                h2 = size.Height;
            }
            else if (m_lage == 7)
            {
                w2 = 0;
                h2 = size.Height;
            }
            else if (m_lage == 8)
            {
                w2 = 0;
                h2 = size.Height / 2;
            }

            double w = -m_Winkel * System.Math.PI / 180;

            // First corner: the anchor point minus the rotated anchor offset, truncated to
            // integers.
            m_Points[0] = m_Points[8] = m_Koor.X - (int)(w2 * System.Math.Cos(w)) + (int)(h2 * System.Math.Sin(w));
            m_Points[1] = m_Points[9] = m_Koor.Y - (int)(w2 * System.Math.Sin(w)) - (int)(h2 * System.Math.Cos(w));

            // The next corners follow the width along the angle and the height at angle plus 90
            // degrees. Example: position (100,50), size 40x10, angle 0 and anchor 1 give (100,50),
            // (140,50), (140,60), (100,60).
            m_Points[2] = m_Points[0] + (int)(size.Width * System.Math.Cos(w));
            m_Points[3] = m_Points[1] + (int)(size.Width * System.Math.Sin(w));

            m_Points[4] = m_Points[2] + (int)(size.Height * System.Math.Cos(w + System.Math.PI / 2));
            m_Points[5] = m_Points[3] + (int)(size.Height * System.Math.Sin(w + System.Math.PI / 2));

            m_Points[6] = m_Points[0] + (int)(size.Height * System.Math.Cos(w + System.Math.PI / 2));
            m_Points[7] = m_Points[1] + (int)(size.Height * System.Math.Sin(w + System.Math.PI / 2));
        }

        /// <summary>
        /// Without a view, the box is estimated from the character count. Font height 20 with 5
        /// characters gives a width of 5*14 = 70, starting 35 left of Koor.X, with the height
        /// centred on Koor.Y.
        /// </summary>
        public override void GetBoundingRect(ref Rectangle rect)
        {
            if (dwiew == null)
            {
                rect.X = m_Koor.X - m_sText.Length * (int)(0.35 * (double)m_Font.Height);
                rect.Y = m_Koor.Y - m_Font.Height / 2;
                rect.Width = m_sText.Length * (int)(0.7 * (double)m_Font.Height);
                rect.Height = m_Font.Height;
                return;
            }
            
            Graphics g = Graphics.FromHwnd(dwiew.Handle);

            Matrix kartInv = new Matrix(1.0f, 0, 0, -1.0f, 0, 0);
            g.MultiplyTransform(kartInv);

            SizeF size = g.MeasureString(m_sText, m_Font);
            g.Dispose();

            CalcPolygon(size);

            Point ptMin = new Point(m_Koor.X, m_Koor.Y);
            Point ptMax = new Point(m_Koor.X, m_Koor.Y);

            // Starts the extent at the anchor point and widens it over the five polygon pairs.
            for (int i = 0; i < 10; i += 2)
            {
                ptMin.X = System.Math.Min(ptMin.X, (int)m_Points[i]);
                ptMax.X = System.Math.Max(ptMax.X, (int)m_Points[i]);

                ptMin.Y = System.Math.Min(ptMin.Y, (int)m_Points[i + 1]);
                ptMax.Y = System.Math.Max(ptMax.Y, (int)m_Points[i + 1]);
            }

            rect.X = ptMin.X;
            rect.Y = ptMin.Y;
            rect.Width = ptMax.X - ptMin.X;
            rect.Height = ptMax.Y - ptMin.Y;
        }

        /// <summary>
        /// Moves only the anchor; m_Points is rebuilt from it on the next hit test or bounding
        /// query.
        /// </summary>
        public void Translation(int trans_X, int trans_Y)
        {
            m_Koor.X += trans_X;
            m_Koor.Y += trans_Y;
        }
    }
}
