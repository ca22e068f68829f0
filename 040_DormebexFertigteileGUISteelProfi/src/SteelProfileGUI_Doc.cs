/*
 * Turns a steel-profile outline, read point by point from NemAll_Fertigteile, into drawable
 * objects held in m_BaseArray for a preview. FillBaseArray clears and refills that array. It can
 * add a second, reflected copy of the profile, then rotates and flips the points. For the
 * Fert_Anschlagschiene dialog type it adds dashed reference lines. It stores the outlines as
 * MyPolygon objects and ends with a dimension built by Draw_GroupObject. RecalcRectDoc belongs
 * after filling, since it derives the document rectangle from the bounding boxes of whatever the
 * array holds.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

using Dormebex.NBase.Util;
using Dormebex.NBase.Document;
using Dormebex.NBase.Objects;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.Interfaces;




/*----------------------------------------------------------------------------

	Document definition.

-----------------------------------------------------------------------------*/
namespace Dormebex.FertigteileGUI.SteelProfileGUI
  {
  public class SteelProfile_Doc : BaseDoc
   {
    /// <summary>
    /// Owns every drawable in the preview. FillBaseArray and Draw_GroupObject append to it, and
    /// DeleteContents empties it.
    /// </summary>
    protected BaseArray  m_BaseArray = new BaseArray();
  
    //................................................................  
    public SteelProfile_Doc()
     {
     }
    
    //................................................................  
    public BaseArray  GetBaseArray()
     {
      return m_BaseArray;
     }
    
    //................................................................  
    public override void  DeleteContents()
     {
      m_BaseArray.Clear();
      base.DeleteContents ();
     } 
    //................................................................  
    public void FillBaseArray( uint SteelProfile, bool mirror, bool doppel, NmFtProfileKippen kippen )
    {
      // Any exception below is caught and reported, and the array may then hold only part of the
      // new drawing. If the profile reports no points, nothing is cleared and the previous drawing
      // stays.
      try
      {
        int count = NemAll_Fertigteile.Get_StahlprofilPolyEntries(SteelProfile);
        if(count > 0)
        {
          ArrayList tempX_array = new ArrayList();
          ArrayList tempY_array = new ArrayList();

          for(int i = 0;i < count;i++)
          {
            int tempX = 0;
            int tempY = 0;
            // A point whose read fails is skipped, so the arrays can end up with fewer than count
            // entries.
            if(NemAll_Fertigteile.Get_StahlprofilPolyKoor(SteelProfile,i,ref tempX,ref tempY) == true)
            {
              tempX_array.Add(tempX);
              tempY_array.Add(tempY);
            }
          }

          int ref_index1 = -1;
          int ref_index2 = -1;
          // Further down, the reference points are read at ref_index1 - 1 and ref_index2 - 1. When
          // this call returns false, the overall bounds take their place.
          bool ref_avaiable = NemAll_Fertigteile.Get_StahlprofilPolyRefIndex(SteelProfile,ref ref_index1,ref ref_index2);

          // With start values of ±100000, the bounds come out right only for coordinates inside
          // that range.
          int min_X = 100000;
          int max_X = -100000;
          int min_Y = 100000;
          int max_Y = -100000;
          int width = 0;
          int height = 0;
          
          for(int i = 0; i < tempX_array.Count;i++)
          {
            min_X = Math.Min(min_X,(int)tempX_array[i]);
            max_X = Math.Max(max_X,(int)tempX_array[i]);
            min_Y = Math.Min(min_Y,(int)tempY_array[i]);
            max_Y = Math.Max(max_Y,(int)tempY_array[i]);
          }
          // width and height are measured on the untransformed outline. width later sizes the gap
          // of the double profile and the length of the dashed lines.
          width = Math.Abs((int)(max_X - min_X));
          height = Math.Abs((int)(max_Y - min_Y));

          // count_old marks where the original outline ends, so the polygon loop can split off the
          // added copy.
          int count_old = tempX_array.Count;

          if(doppel == true)
          {
            if(ref_avaiable == true)
            {
              for(int i = 0;i < count_old;i++)
              {
                // Each copy point is reflected about the reference x values and pushed outward by
                // a tenth of the width. Example: with both reference x values at 100, width 50 and
                // point x 80, the result is 100 + (100 - 80) + 5 = 125. A point at x 100 gives
                // 105, since a zero distance counts as positive. Here Y holds the new x value and
                // X keeps the old y.
                int Y = (int)tempX_array[ref_index1] + ((int)tempX_array[ref_index1 - 1] - (int)tempX_array[i]);
                int sign = (Math.Sign((int)tempX_array[ref_index1 - 1] - (int)tempX_array[i]) >= 0) ? 1:-1;
                Y += (int)(sign * (int)(width / 10));
                int X = (int)tempY_array[i];
                tempX_array.Add(Y);
                tempY_array.Add(X);
              }
            }
          }

          if(kippen == NmFtProfileKippen.Kippen_rechts)
          {
            for(int i = 0; i < tempX_array.Count;i++)
            {
              int X = (int)tempX_array[i];
              int Y = (int)tempY_array[i];
              // Rotation by -90°: the matrix maps (x, y) to (-y, x) up to floating-point error,
              // and each result is truncated to int.
              tempX_array[i] = (int)((int)X * Math.Cos(- 90.0 / 180.0 * Math.PI) + (int)Y * Math.Sin(- 90.0 / 180.0 * Math.PI));
              tempY_array[i] = (int)(- (int)X * Math.Sin(- 90.0 / 180.0 * Math.PI) + (int)Y * Math.Cos(- 90.0 / 180.0 * Math.PI));
            }
          }
          else if(kippen == NmFtProfileKippen.Kippen_links)
          {
            for(int i = 0; i < tempX_array.Count;i++)
            {
              int X = (int)tempX_array[i];
              int Y = (int)tempY_array[i];
              // Rotation by +90°: the matrix maps (x, y) to (y, -x) up to floating-point error,
              // and each result is again truncated to int.
              tempX_array[i] = (int)((int)X * Math.Cos(90.0 / 180.0 * Math.PI) + (int)Y * Math.Sin(90.0 / 180.0 * Math.PI));
              tempY_array[i] = (int)(- (int)X * Math.Sin(90.0 / 180.0 * Math.PI) + (int)Y * Math.Cos(90.0 / 180.0 * Math.PI));
            }
          }

          // Without mirror, the outline is flipped. Untilted, x is negated. Tilted, y is negated.
          // After the 90° turn, y carries the original x, so both cases reverse the same profile
          // direction.
          if(mirror == false)
          {
            if(kippen == NmFtProfileKippen.nichtKippen)
            {
              for(int i = 0; i < tempX_array.Count;i++)
              {
                tempX_array[i] = - (int)tempX_array[i];
              }
            }
            else
            {
              for(int i = 0; i < tempX_array.Count;i++)
              {
                tempY_array[i] = - (int)tempY_array[i];
              }
            }
          }

          // The old drawing is dropped only here, after the transforms. The bounds are then
          // recomputed from the transformed points.
          m_BaseArray.Clear();
          min_X = 100000;
          max_X = -100000;
          min_Y = 100000;
          max_Y = -100000;

          for(int i = 0;i < tempX_array.Count;i++)
          {
            min_X = Math.Min(min_X,(int)tempX_array[i]);
            max_X = Math.Max(max_X,(int)tempX_array[i]);
            min_Y = Math.Min(min_Y,(int)tempY_array[i]);
            max_Y = Math.Max(max_Y,(int)tempY_array[i]);
          }

          // The reference extents come from the two reference points after all transforms, or from
          // the overall bounds when no reference is available.
          int min_ref_X = ref_avaiable ? Math.Min((int)tempX_array[ref_index1 - 1],(int)tempX_array[ref_index2 - 1]) : min_X;
          int max_ref_X = ref_avaiable ? Math.Max((int)tempX_array[ref_index1 - 1],(int)tempX_array[ref_index2 - 1]) : max_X;
          int min_ref_Y = ref_avaiable ? Math.Min((int)tempY_array[ref_index1 - 1],(int)tempY_array[ref_index2 - 1]) : min_Y;
          int max_ref_Y = ref_avaiable ? Math.Max((int)tempY_array[ref_index1 - 1],(int)tempY_array[ref_index2 - 1]) : max_Y;

          if(SteelprofileParamDlg.DlgType == DialogType.Fert_Anschlagschiene)
          {
            // The dashed lines span four profile widths, but at least 200: width 30 gives 200 and
            // width 80 gives 320.
            int length = Math.Max(width * 4,200);
            // Dashes appear only on a side where the outline reaches past the reference y. Each
            // side gets one dashed line at the reference y and one pushed outward by twice the
            // overhang, but at least 50.
            if(min_Y < min_ref_Y)
            {
              int height_temp = Math.Max(Math.Abs(min_Y - min_ref_Y) * 2, 50);
              Point min = new Point((int)(min_X + max_X) / 2 - length / 2, min_ref_Y);
              Point max = new Point((int)(min_X + max_X) / 2 + length / 2, min_ref_Y);
              // Five dashes of length/10, with equal gaps, start at the left end and cover nine
              // tenths of the length. For a length of 200 they run over 0–20, 40–60, …, 160–180
              // from the left.
              int distance_bow = (Math.Abs((int)(max.X - min.X)) / 10);
              for(int k = 0;k < 5;k++)
              {
                Point min1 = new Point(min.X + k * distance_bow * 2,min.Y);
                Point max1 = new Point(min1.X + distance_bow,min.Y);
                Dormebex.NBase.Objects.Line line2 = new Dormebex.NBase.Objects.Line(min1,max1);
                m_BaseArray.Add(line2);
              }

              min = new Point((int)(min_X + max_X) / 2 - length / 2, min_ref_Y - height_temp);
              max = new Point((int)(min_X + max_X) / 2 + length / 2, min_ref_Y - height_temp);
              
              for(int k = 0;k < 5;k++)
              {
                Point min1 = new Point(min.X + k * distance_bow * 2,min.Y);
                Point max1 = new Point(min1.X + distance_bow,min.Y);
                Dormebex.NBase.Objects.Line line2 = new Dormebex.NBase.Objects.Line(min1,max1);
                m_BaseArray.Add(line2);
              }
            }
            if(max_Y > max_ref_Y)
            {
              // Same as the block above, for the max side: the second line lies at max_ref_Y plus
              // height_temp.
              int height_temp = Math.Max(Math.Abs(max_Y - max_ref_Y) * 2, 50);
              Point min = new Point((int)(min_X + max_X) / 2 - length / 2, max_ref_Y);
              Point max = new Point((int)(min_X + max_X) / 2 + length / 2, max_ref_Y);

              int distance_bow = (Math.Abs((int)(max.X - min.X)) / 10);
              for(int k = 0;k < 5;k++)
              {
                Point min1 = new Point(min.X + k * distance_bow * 2,min.Y);
                Point max1 = new Point(min1.X + distance_bow,min.Y);
                Dormebex.NBase.Objects.Line line = new Dormebex.NBase.Objects.Line(min1,max1);
                m_BaseArray.Add(line);
              }

              min = new Point((int)(min_X + max_X) / 2 - length / 2, max_ref_Y + height_temp);
              max = new Point((int)(min_X + max_X) / 2 + length / 2, max_ref_Y + height_temp);

              for(int k = 0;k < 5;k++)
              {
                Point min1 = new Point(min.X + k * distance_bow * 2,min.Y);
                Point max1 = new Point(min1.X + distance_bow,min.Y);
                Dormebex.NBase.Objects.Line line = new Dormebex.NBase.Objects.Line(min1,max1);
                m_BaseArray.Add(line);
              }
            }
          }
          
          // Points go in stored order. MyPolygon draws them as an open line, so the outline is
          // closed only if its last point repeats the first.
          MyPolygon polymon = new MyPolygon(Color.Blue,2);

          for(int i = 0;i < tempX_array.Count;i++)
          {
            polymon.AddPoint(new Point((int)tempX_array[i],(int)tempY_array[i]));
            // With doppel, the polygon is cut after the last original point and the copy goes into
            // a second polygon. If no copy was added, that cut falls on the last point, so one
            // polygon is still stored and the fresh empty one is never added.
            if((i == count_old - 1) && (doppel == true))
            {
              m_BaseArray.Add(polymon);
              polymon = new MyPolygon(Color.Blue,2);
            }
            else
            {
              if(i == tempX_array.Count - 1)
              {
                m_BaseArray.Add(polymon);
              }
            }
          }

          // direction 0 gives a vertical dimension for the untilted profile, and 1 a horizontal
          // one once tilted. The reference x values passed are those of the two reference points,
          // or else the overall x bounds.
          if ( kippen == NmFtProfileKippen.nichtKippen)
          {
            Draw_GroupObject(min_X, max_X, min_Y, max_Y, ref_avaiable ? (int)tempX_array[ref_index1 - 1] : min_X, min_ref_Y, ref_avaiable ? (int)tempX_array[ref_index2 - 1] : max_X, max_ref_Y, 0);
          }
          else
          {
            Draw_GroupObject(min_X, max_X, min_Y, max_Y, ref_avaiable ? (int)tempX_array[ref_index1 - 1] : min_X, min_ref_Y, ref_avaiable ? (int)tempX_array[ref_index2 - 1] : max_X, max_ref_Y, 1);
          }
        }
      }
      catch
      {
        MessageBoxButtons MsgB1  = MessageBoxButtons.OK;
        // The exception itself is discarded; the user only sees a general localized error box.
        string WindowText        = SteelprofileParamDlg.STR_TABLE.GetString("IDS_ALLG_FEHLER");   
        string MsgText           = SteelprofileParamDlg.STR_TABLE.GetString("IDS_ALLG_FEHLER_EINGABEFORMAT");  
        MessageBoxIcon MsgIcon   = MessageBoxIcon.Error;  
        DialogResult z           = System.Windows.Forms.MessageBox.Show(null,MsgText,WindowText,MsgB1, MsgIcon);
      }
    }
    //................................................................
    public void  Draw_GroupObject( int min_X, int max_X, int min_Y, int max_Y, int min_ref_X, int min_ref_Y, int max_ref_X, int max_ref_Y, int direction )
    {
      // Adds one GroupObject to m_BaseArray holding a dimension: a line, its length as text, end
      // ticks and small end circles. In the Fert_Anschlagschiene dialog type only the reference
      // span is measured; otherwise the full extent is.
      Point min = new Point(min_X, min_ref_Y);
      Point max = new Point(min_X, max_ref_Y);
      Dormebex.Nem_AktiveGrafik.Objects.GroupObject groupObject = new Dormebex.Nem_AktiveGrafik.Objects.GroupObject(Color.Black,Color.Black,"",0);

      int width = Math.Abs((int)(max_X - min_X));
	    int height= Math.Abs((int)(max_Y - min_Y));

      if( direction == 0 ) 
      {
          if(SteelprofileParamDlg.DlgType == DialogType.Fert_Anschlagschiene) 
		        {
					      min = new Point(min_X,min_ref_Y);
					      max = new Point(min_X,max_ref_Y);
		        }
		        else 
		        {
					      min = new Point(min_X,min_Y);
					      max = new Point(min_X,max_Y);
		        }

          // The vertical line sits left of min_X by half the width, but at least 50: width 40
          // gives min_X - 50, and width 300 gives min_X - 150.
          min.X = min.X - Math.Max(width / 2, 50);
          max.X = min.X;
          
          Dormebex.NBase.Objects.Line line = new Dormebex.NBase.Objects.Line(min,max,0,Color.Black,Color.Black);
          groupObject.AddLine(line);

          // The text size scales with the height, with a minimum of 8: height 300 gives 15. The
          // label is the measured length, rotated -90 and placed two text heights left of the
          // line.
          int text_height = Math.Max(height / 20, 8);
          Point top = new Point(min.X - text_height * 2, (min.Y + max.Y) / 2);
          Font font = new Font("Simplex",text_height,GraphicsUnit.World);
          int temp = Math.Abs((int)(max.Y - min.Y));
          groupObject.AddText(top,font,temp.ToString(),2,-90,0);


          // Each end tick runs from half a text height left of the line to one text height right
          // of it.
          Point min1 = new Point(min.X - text_height / 2, min.Y);
          Point max1 = new Point(min.X + text_height, min.Y);

          line = new Dormebex.NBase.Objects.Line(min1,max1,0,Color.Black,Color.Black);
          groupObject.AddLine(line);

          min1 = new Point(min.X - text_height / 2, max.Y);
          max1 = new Point(min.X + text_height, max.Y);

          line = new Dormebex.NBase.Objects.Line(min1,max1,0,Color.Black,Color.Black);
          groupObject.AddLine(line);

          // The end circles have radius text_height / 4, so a text height of 8 gives 2.
          Dormebex.Nem_AktiveGrafik.Objects.Circle circle = new Dormebex.Nem_AktiveGrafik.Objects.Circle(min,text_height / 4,0,Color.Black,Color.Black,Color.Black,Color.Black,false,"");

          groupObject.AddCircle(circle);

          circle = new Dormebex.Nem_AktiveGrafik.Objects.Circle(max,text_height / 4,0,Color.Black,Color.Black,Color.Black,Color.Black,false,"");

          groupObject.AddCircle(circle);
      }
      else 
      {
          if(SteelprofileParamDlg.DlgType == DialogType.Fert_Anschlagschiene) 
		        {
					      min = new Point(min_ref_X,min_Y);
					      max = new Point(max_ref_X,min_Y);
		        }
		        else 
		        {
					      min = new Point(min_X,min_Y);
					      max = new Point(max_X,min_Y);
		        }
		        // The horizontal line lies at min_Y minus half the height, but at least 50 below
		        // it in y.
		        min.Y = min.Y - Math.Max(height / 2, 50);
	          max.Y = min.Y;
          
          Dormebex.NBase.Objects.Line line = new Dormebex.NBase.Objects.Line(min,max,0,Color.Black,Color.Black);
          groupObject.AddLine(line);

          // Here the text size scales with the width instead. The label is unrotated and placed at
          // the line's y plus two text heights.
          int text_height = Math.Max(width / 20, 8);
          Point top = new Point((min.X + max.X) / 2, min.Y + text_height * 2);
          Font font = new Font("Simplex",text_height,GraphicsUnit.World);
          int temp = Math.Abs((int)(max.X - min.X));
          groupObject.AddText(top,font,temp.ToString(),2,0,0);

          Point min1 = new Point(min.X, min.Y - text_height / 2);
          Point max1 = new Point(min.X, min.Y + text_height);

          line = new Dormebex.NBase.Objects.Line(min1,max1,0,Color.Black,Color.Black);
          groupObject.AddLine(line);

          min1 = new Point(max.X, max.Y - text_height / 2);
          max1 = new Point(max.X, max.Y + text_height);

          line = new Dormebex.NBase.Objects.Line(min1,max1,0,Color.Black,Color.Black);
          groupObject.AddLine(line);
		      int radius = 0;
		      // The circle radius depends on the dialog type: a text height of 12 gives 3 for
		      // Fert_Anschlagschiene and 4 otherwise.
		      if(SteelprofileParamDlg.DlgType == DialogType.Fert_Anschlagschiene) 
		      {
			      radius = text_height / 4;
		      }
		      else 
		      {
			      radius = text_height / 3;
		      }
          Dormebex.Nem_AktiveGrafik.Objects.Circle circle = new Dormebex.Nem_AktiveGrafik.Objects.Circle(min,radius,0,Color.Black,Color.Black,Color.Black,Color.Black,false,"");

          groupObject.AddCircle(circle);

          circle = new Dormebex.Nem_AktiveGrafik.Objects.Circle(max,radius,0,Color.Black,Color.Black,Color.Black,Color.Black,false,"");

          groupObject.AddCircle(circle);
      }
      m_BaseArray.Add(groupObject);

    }
    //................................................................
    public void  RecalcRectDoc()
     {
      // Sets m_rectDoc to the union of every object's bounding box, or to a 1000 square at the
      // origin when the array is empty. It then grows the rectangle on each side by a tenth of its
      // smaller side, so 400 × 200 becomes 440 × 240.
      Point min = new Point(0,0);
      Point max = new Point(1000,1000);
      Rectangle rect;
      //vollständige Grafik berechnen
      if (m_BaseArray.Count>0)
       {
        // rect must be assigned before it is passed by ref. MyPolygon overwrites all four of its
        // fields.
        rect=Rectangle.Empty;
        ((CBase)m_BaseArray[0]).GetBoundingRect(ref rect);
        min=new Point(rect.X,rect.Y);
        max=new Point(rect.X+rect.Width,rect.Y+rect.Height);
        // The loop starts at 1 because the first object seeded min and max. Every element is
        // assumed to be a CBase.
        for (int i=1;i<m_BaseArray.Count;i++)
         {
	          ((CBase)m_BaseArray[i]).GetBoundingRect(ref rect);
          if (rect.X<min.X) min.X=rect.X;
          if (rect.X+rect.Width>max.X)  max.X=rect.X+rect.Width;
          if (rect.Y<min.Y) min.Y=rect.Y;
          if (rect.Y+rect.Height>max.Y)  max.Y=rect.Y+rect.Height;
         }
       }
      m_rectDoc.X=min.X;
      m_rectDoc.Y=min.Y;
      m_rectDoc.Width=max.X-min.X;
      m_rectDoc.Height=max.Y-min.Y;

		  int temp = Math.Min(m_rectDoc.Width / 10, m_rectDoc.Height / 10);
		  m_rectDoc.Inflate(temp,temp);

     }

   }
#region MyPolygon
  /// <summary>
  /// An open polyline in document coordinates with its own color and pen width. DrawFilling is
  /// empty, so it never draws a fill.
  /// </summary>
  public class MyPolygon : CBase
   {
    protected Color       m_LineColor;
    protected int         m_nWidth;
    protected ArrayList   m_PointArray = new ArrayList();
    
    //................................................................
    public MyPolygon(Color pcolor, int width) : base(pcolor,pcolor)
     {
      m_LineColor = pcolor;
      m_nWidth = width;
     }
    //................................................................
		public MyPolygon(MyPolygon polygon) : base(polygon.m_LineColor,polygon.m_LineColor)
		{
      m_LineColor = polygon.m_LineColor;
      m_nWidth = polygon.m_nWidth;
      // The copy gets its own point list, so later AddPoint calls on either polygon do not affect
      // the other.
      foreach(Point point in polygon.m_PointArray) 
      {
        m_PointArray.Add(new Point(point.X,point.Y));
      }
		}
    //................................................................
    public override CBase CreateCopy()
		{
			return new MyPolygon(this);
		}
    //................................................................
    public int AddPoint(Point point)
     {
      // Returns the new point's index in the list.
      return m_PointArray.Add(point);
     }
    //................................................................
    public override void GetBoundingRect(ref Rectangle rect)
    {
      Point min = new Point(0,0);
      Point max = new Point(0,0);
      Rectangle rectTemp;
      // An empty polygon reports a zero-size rectangle at the origin, which RecalcRectDoc then
      // includes in its union.
      if(m_PointArray.Count > 0) 
      {
        rectTemp = Rectangle.Empty;
        int i;
        min = new Point(((Point)m_PointArray[0]).X,((Point)m_PointArray[0]).Y);
        max = new Point(((Point)m_PointArray[0]).X,((Point)m_PointArray[0]).Y); 
        
        for(i = 0;i < m_PointArray.Count;i++) 
        {
          min.X = Math.Min(min.X,((Point)m_PointArray[i]).X);
          max.X = Math.Max(max.X,((Point)m_PointArray[i]).X);
          min.Y = Math.Min(min.Y,((Point)m_PointArray[i]).Y);
          max.Y = Math.Max(max.Y,((Point)m_PointArray[i]).Y);
        }
      }
      rect.X = min.X;
      rect.Y = min.Y;
      rect.Width = max.X - min.X;
      rect.Height = max.Y - min.Y;
    }
    //................................................................
    public override void Draw(Graphics Graphics,float fZoom)
    {
      Point[] points = new Point[m_PointArray.Count];
      for(int i = 0;i < m_PointArray.Count;i++) 
      {
        // Coordinates are scaled by fZoom and truncated to int, so zoom 0.5 turns (101, 40) into
        // (50, 20). The pen width is scaled the same way.
        points[i] = new Point((int)(((Point)m_PointArray[i]).X * fZoom),(int)(((Point)m_PointArray[i]).Y * fZoom));
      }
      Pen pen = new Pen(m_LineColor,m_nWidth * fZoom);

      Graphics.DrawLines(pen,points);
    }
    //................................................................
    public override void DrawFilling(Graphics Graphics,float fZoom)
    {

    }
  }
#endregion
}
