using System;
using System.Drawing;
using System.Windows.Forms;

using Dormebex.FertigteileGUI.PG_Data;

namespace Dormebex.FertigteileGUI.UserControls
{
   /// <summary>
   /// Preview of a built-in part's position in FixtureLageDlg: the element's axes X, Y, Z in an
   /// oblique view, the part as a small box at its position, turned by its rotation about Z, and
   /// the values. The value the grid has selected (m_gridItem: 1-3 the positions X, Y, Z, 4-6 the
   /// rotations about them) is drawn highlighted.
   /// </summary>
   public class TempDarstellung : System.Windows.Forms.UserControl
   {
      /// <summary>Selected grid row: 0 none, 1 X, 2 Y, 3 Z, 4 RotationX, 5 RotationY, 6 RotationZ.</summary>
      public int m_gridItem;

      private PG_FixtureLage_Data m_Lage;

      public TempDarstellung()
      {
         SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
      }

      /// <summary>Draws the given position (null: the axes only).</summary>
      public void AktuelleBauteilDarstellen(PG_FixtureLage_Data lage)
      {
         m_Lage = lage;
         Invalidate();
      }

      protected override void OnPaint(PaintEventArgs e)
      {
         base.OnPaint(e);
         Graphics g = e.Graphics;
         g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
         PointF origin = new PointF(Width * 0.3f, Height * 0.7f);
         float length = System.Math.Min(Width, Height) * 0.5f;
         // Oblique view: X to the right, Y back at 30 degrees (half length), Z up.
         PointF ex = new PointF(1, 0), ey = new PointF(0.43f, -0.25f), ez = new PointF(0, -1);
         DrawAxis(g, origin, ex, length, "X", m_gridItem == 1 || m_gridItem == 4);
         DrawAxis(g, origin, ey, length, "Y", m_gridItem == 2 || m_gridItem == 5);
         DrawAxis(g, origin, ez, length, "Z", m_gridItem == 3 || m_gridItem == 6);
         if (m_Lage == null)
            return;

         // The position scaled so that the largest coordinate reaches 80% of an axis.
         double max = System.Math.Max(1.0, System.Math.Max(System.Math.Abs(m_Lage.X), System.Math.Max(System.Math.Abs(m_Lage.Y), System.Math.Abs(m_Lage.Z))));
         float scale = (float)(length * 0.8 / max);
         PointF p = new PointF(origin.X + (float)(m_Lage.X * scale * ex.X + m_Lage.Y * scale * ey.X),
                               origin.Y + (float)(m_Lage.Y * scale * ey.Y + m_Lage.Z * scale * ez.Y));
         using (Pen guide = new Pen(Color.Gray) { DashStyle = System.Drawing.Drawing2D.DashStyle.Dash })
            g.DrawLine(guide, origin, p);
         float half = System.Math.Max(6f, length * 0.08f);
         System.Drawing.Drawing2D.GraphicsState state = g.Save();
         g.TranslateTransform(p.X, p.Y);
         g.RotateTransform((float)-m_Lage.RotationZ);
         using (Brush body = new SolidBrush(m_gridItem >= 4 ? Color.OrangeRed : Color.SteelBlue))
            g.FillRectangle(body, -half, -half / 2, 2 * half, half);
         g.DrawRectangle(Pens.Black, -half, -half / 2, 2 * half, half);
         g.Restore(state);

         string text = string.Format("X {0:0.###}  Y {1:0.###}  Z {2:0.###}\nRX {3:0.##}°  RY {4:0.##}°  RZ {5:0.##}°",
                                     m_Lage.X, m_Lage.Y, m_Lage.Z, m_Lage.RotationX, m_Lage.RotationY, m_Lage.RotationZ);
         g.DrawString(text, Font, Brushes.Black, 4, 4);
      }

      private void DrawAxis(Graphics g, PointF origin, PointF direction, float length, string name, bool selected)
      {
         PointF end = new PointF(origin.X + direction.X * length, origin.Y + direction.Y * length);
         using (Pen pen = new Pen(selected ? Color.Red : Color.Black, selected ? 3f : 1f))
         {
            pen.EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor;
            g.DrawLine(pen, origin, end);
         }
         g.DrawString(name, Font, selected ? Brushes.Red : Brushes.Black, end);
      }
   }
}
