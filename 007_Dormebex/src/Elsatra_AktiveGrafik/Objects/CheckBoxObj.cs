using System;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;

using Dormebex.NBase;
using Dormebex.NBase.Tools;
using Dormebex.NBase.Objects;
using Dormebex.NBase.Geometry2D;
using Dormebex.NBase.Constants;

using Dormebex.Nem_AktiveGrafik;
using Dormebex.Nem_AktiveGrafik.View;
using Dormebex.Nem_AktiveGrafik.Constants;

namespace Dormebex.Nem_AktiveGrafik.Objects
  {
  public class CheckBoxObj : CBase

    {
    #region members
    protected Point m_inputpoint;                   //Punkt = Mittelpunkt der CheckBox
    protected int m_nChBoxAktiv;                    //0..Inactive, 1...Aktiv (Kreuz)   
    protected int m_nChBoxReadOnly;                 //0...ReadWrite, 1...ReadOnly
    protected int m_nChBoxVisible;                  //0...nicht sichtbar, 1...sichtbar

    protected string m_sName;                       //Name der CheckBox (darf leer sein)
    protected int m_nWidth;                         //Breite der CheckBox
    protected int m_nHeight;                        //Hoehe der CheckBox
    #endregion

    /// <summary>
    /// Speicher fuer CalcPolygon (5*2 Werte, geschlossenes Polygon)
    /// </summary>
    private double[] m_Points = new double[10];

    /// <summary>
    /// wird in Draw und GetSelected gesetzt
    /// </summary>
    protected float m_flokalzoom = 1;


    public CheckBoxObj (Point ipoint, int width, int height, int aktiv, int ronly, int visible, string chbID, Color Color,
                        Color SelColor, int Flags, string idname)
        : base (Color, SelColor, Flags, idname)
      {
      m_inputpoint = ipoint;                         
      m_nChBoxAktiv = aktiv;
      m_nChBoxReadOnly = ronly;
      m_nChBoxVisible = visible;
      m_sName = string.Empty;
      m_sID_Object = chbID;
      m_nWidth = width;
      m_nHeight = height;
      }


    public CheckBoxObj (CheckBoxObj chbox)
        : base (chbox)
      {
      m_inputpoint = chbox.m_inputpoint;                           
      m_nChBoxAktiv = chbox.m_nChBoxAktiv;
      m_nChBoxReadOnly = chbox.m_nChBoxReadOnly;
      m_nChBoxVisible = chbox.m_nChBoxVisible;
      m_sName = chbox.m_sName;
      m_nWidth = chbox.m_nWidth;
      m_nHeight = chbox.m_nHeight;
      m_sID_Object = chbox.m_sID_Object;
      // The local zoom is copied so the copy hits and bounds the same way before it is drawn
      // again.
      m_flokalzoom = chbox.m_flokalzoom;
      }

    public override CBase CreateCopy ()
      {
      return new CheckBoxObj (this);
      }


    #region getset

    public System.Drawing.Point InputPoint
      {
      get { return m_inputpoint; }
      set { m_inputpoint = value; }
      }

    public int CheckBoxAktiv
      {
      get { return m_nChBoxAktiv; }
      set { m_nChBoxAktiv = value; }
      }

    public int ChBoxReadOnly
      {
      get { return m_nChBoxReadOnly; }
      set { m_nChBoxReadOnly = value; }
      }

    public int ChBoxVisible
      {
      get { return m_nChBoxVisible; }
      set { m_nChBoxVisible = value; }
      }

    public string GrObjektName
      {
      get { return m_sName; }
      set { m_sName = value; }
      }

    public int Width
      {
      get { return m_nWidth; }
      set { m_nWidth = value; }
      }

    public int Height
      {
      get { return m_nHeight; }
      set { m_nHeight = value; }
      }
    #endregion



    #region VergleichsOperatoren

    public override int GetHashCode ()
      {
      // The hash is the same for every instance. This keeps it consistent with Equals even when
      // the compared fields change later.
      return 0;
      }
    /// <summary>
    /// Equality uses only the centre point, name and id. Size and the checked, read-only and
    /// visible states are ignored.
    /// </summary>
    public override bool Equals (object obj)
      {
      if (!(obj is CheckBoxObj))
        return false;
      bool ret = true;
      if (((CheckBoxObj)obj).InputPoint != InputPoint)
        ret = false;
      if (((CheckBoxObj)obj).GrObjektName != GrObjektName)
        ret = false;
      if (((CheckBoxObj)obj).ID_Object != ID_Object)
        ret = false;
      return ret;
      }

    public static bool operator == (CheckBoxObj chb1, CheckBoxObj chb2)
      {
      if (object.ReferenceEquals (chb1, chb2))
        return true;
      if (object.ReferenceEquals (chb1, null) || object.ReferenceEquals (chb2, null))
        return false;
      bool ret = true;
      if (chb1.InputPoint != chb2.InputPoint)
        ret = false;
      if (chb1.GrObjektName != chb2.GrObjektName)
        ret = false;
      if (chb1.ID_Object != chb2.ID_Object)
        ret = false;
      return ret;
      }
    public static bool operator != (CheckBoxObj chb1, CheckBoxObj chb2)
      {
      return !(chb1 == chb2);
      }

    #endregion  


    /// <summary>
    /// Returns 0 if this corresponds to point, otherwise -1.
    /// flags denotes what type of objects we are interested in
    /// tolerance is tolerance to picking in logical units.
    /// Base is set to the item it's self if it matches.
    /// </summary>
    public override int GetSelected (System.Drawing.Point point, int Tol, int Flags, ref CBase Base)
      {
      // Base is cleared first so the caller gets null on every miss, including a flag mismatch.
      Base = null;
      if ((Flags & this.Flags) == 0)
        return -1;


      #region nach SelectionZoom flokale Zoomgroesse berechnen
      //aufbauend auf TOLERANCE_BY_SELECTION ist die lokale Zoomgroesse abhaengig vom derzeitigen Selectionszoomfaktor
      m_flokalzoom = Tol / AktG_View.TOLERANCE_BY_SELECTION;
      #endregion

      CalcPolygon (Tol, m_inputpoint, m_flokalzoom);//moegliche Toleranz beachten 
      if (LKPoint.IsPointInPolygon (m_Points, 10, point.X, point.Y, 0.001) > 0)
        {
        Base = this;
        return 0;
        }

      return -1;
      }


    /// <summary>
    /// Calculate the bounding rect of this object.
    /// </summary>
    /// <param name="rect">rect is filled in with the bounding rect of this object.</param>
    public override void GetBoundingRect (ref Rectangle rect)
      {
      CalcPolygon (0, m_inputpoint, m_flokalzoom);
      rect.X = (int)m_Points[0];
      rect.Y = (int)m_Points[1];
      // The size is scaled by the local zoom and truncated as in CalcPolygon. Zoom 2.3 and width 10
      // give 23.
      rect.Width = (int)(m_nWidth * m_flokalzoom);
      rect.Height = (int)(m_nHeight * m_flokalzoom);
      }

    /// <summary>
    /// Draw any filled in regions of this object
    /// </summary>
    /// <param name="Graphics">Output Graphics</param>
    public override void DrawFilling (Graphics Graphics, float fZoom)
      {
      }

    public override void Draw (Graphics Graphics, float fZoom)
      {

      if (m_nChBoxVisible == 0) return;
      // The position is scaled by fZoom but the pixel size is not. So the stored local zoom turns
      // pixels back into logical units: fZoom 2 and width 20 cover 10 logical units.
      m_flokalzoom = 1 / fZoom;

      //Grafik - Rectangle
      Rectangle rectcb = new System.Drawing.Rectangle ((int)((float)fZoom * m_inputpoint.X) - m_nWidth / 2,
                                                       (int)((float)fZoom * m_inputpoint.Y) - m_nHeight / 2,
                                                       m_nWidth,
                                                       m_nHeight);
      //"prototype"-rectangle
      System.Windows.Forms.ButtonState c_buttonstate = System.Windows.Forms.ButtonState.Normal;

      // Only the value 1 counts here. Any other value draws like 0.
      if (m_nChBoxAktiv == 1)
        c_buttonstate = System.Windows.Forms.ButtonState.Checked;
      // Inactive is OR-ed onto the state so a read-only box can still show as checked.
      if (m_nChBoxReadOnly == 1)
        c_buttonstate |= System.Windows.Forms.ButtonState.Inactive;

      Bitmap bmpcbox = new Bitmap ((int)rectcb.Width, (int)rectcb.Height);
      Graphics gra = Graphics.FromImage (bmpcbox);
      ControlPaint.DrawCheckBox (gra, new Rectangle (0, 0, (int)rectcb.Width, (int)rectcb.Height), c_buttonstate);
      gra.Dispose ();
      // This flip mirrors the bitmap vertically before it is drawn into the target rectangle.
      bmpcbox.RotateFlip (RotateFlipType.Rotate180FlipX);
      Graphics.DrawImage (bmpcbox, rectcb);
      bmpcbox.Dispose ();


      if (!Selected) return;

      #region Ausgabe Selektionskreuz
      Color col = SelColor;
      Pen pen = new Pen (col, 2);

      Point p2 = new Point ();
      p2.X = (int)((float)fZoom * m_inputpoint.X);
      p2.Y = (int)((float)fZoom * m_inputpoint.Y);
      CalcPolygon (2, p2, 1);
      // i runs 0, 2, 4, 6 and reads up to slot i+3, so the closing copy in slots 8 and 9 draws the
      // fourth edge.
      for (int i = 0; i < 2 * 4; i += 2)
        {
        float x = (float)m_Points[i];
        float y = (float)m_Points[i + 1];
        float x1 = (float)m_Points[i + 2];
        float y1 = (float)m_Points[i + 3];
        Graphics.DrawLine (pen, x, y, x1, y1);
        }
      pen.Dispose ();
      #endregion
      }

    /// <summary>
    /// berechnet die zu zeichnenden flokalen Koordinaten und breite und hoehe des CheckBox - Objektes
    /// </summary>
    /// <param name="depth">toleranz --> kommt zu width und heigth drauf</param>
    /// <param name="midle">Mittepunkt des CheckBox - Objektes</param>
    /// <param name="zoom">flokaler Zoom</param>
    public void CalcPolygon (int depth, Point midle, float zoom)
      {

      // Size is scaled by the zoom and truncated, then the tolerance is added unscaled on top.
      // Example: width 10, height 6, zoom 1, depth 2 and centre (100,50) give 12 by 8 and corners
      // (94,46), (94,54), (106,54), (106,46).
      int width = (int)(m_nWidth * zoom) + depth;
      int height = (int)(m_nHeight * zoom) + depth;


      // The first corner is written again into slots 8 and 9 so the ten values form a closed ring
      // of four edges.
      m_Points[0] = m_Points[8] = midle.X - width / 2;    //min x
      m_Points[1] = m_Points[9] = midle.Y - height / 2;   //min y

      m_Points[2] = m_Points[0];                          //min x
      m_Points[3] = m_Points[1] + height;                 //max y

      m_Points[4] = m_Points[2] + width;                  //max x
      m_Points[5] = m_Points[3];                          //max y

      m_Points[6] = m_Points[0] + width;                 //max x
      m_Points[7] = m_Points[1];                         //min y
      }


    /// <summary>
    /// Translation des BBox um tansx bzw. transy
    /// </summary>
    public void Translation (int trans_X, int trans_Y)
      {
      // Only the centre moves. Size and states stay unchanged.
      m_inputpoint.X += trans_X;
      m_inputpoint.Y += trans_Y;
      }




    }
  }
