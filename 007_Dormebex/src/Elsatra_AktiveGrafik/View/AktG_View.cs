/*
 * Shows an active graphic document in a zoomable Windows Forms view and turns mouse actions into
 * selection and editing requests to the parent AktiveGrafik_UC control. Painting draws the
 * document's background image, then its objects' fillings and outlines, and then a separate array
 * of selected copies on top. Hovering hit-tests the document and keeps that copy array in sync.
 * Clicking acts on the hovered index, either opening an editor for a group object or handing a
 * text object to the parent. A Ctrl-drag rubber band selects every object that lies fully inside
 * it. Points move between device and model space through WorldTransform plus the zoom factor
 * m_fZoom * m_fInitZoom, and every path to or from the document applies both steps.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Collections;
using System.ComponentModel;
using Microsoft.Win32;
using Dormebex.NBase.View;
using Dormebex.NBase.Win32;
using Dormebex.NBase.Objects;
using Dormebex.NBase.Enum;
using Dormebex.Nem_AktiveGrafik.Document;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.Nem_AktiveGrafik.AktiveGrafik;


namespace Dormebex.Nem_AktiveGrafik.View 
{
	/// <summary>
	/// Summary description for AktG_View.
	/// </summary>

    public class AktG_View : Dormebex.NBase.View.BaseView
    {
        /// <summary>
        /// Hit-test tolerance in device pixels, divided by m_fInitZoom before use so the reach on
        /// screen stays about the same at any initial zoom.
        /// </summary>
        public static int TOLERANCE_BY_SELECTION = 10;
        protected Rectangle m_rectBuildingImage;
		
		/// <summary>
		/// Holds copies of the selected objects, each with Selected set, so highlighting never
		/// changes the document's own entries; it is drawn after the document in OnPaint.
		/// </summary>
		protected BaseArray m_SelBaseArray = new BaseArray();
		/// <summary>
		/// Index into the document's base array of the object found by the last hover or rubber
		/// band, or -1 when there is none; OnMouseDown acts only when it is 0 or more.
		/// </summary>
		protected int ind_selektion = -1;

		/// <summary>
		/// Starts with a white background, an empty selection, no hovered index and an empty
		/// building rectangle.
		/// </summary>
		public AktG_View()
			: base()
		{
			BackColor	= Color.White;
			m_SelBaseArray.Clear();
			ind_selektion = -1;
			m_rectBuildingImage	 = Rectangle.Empty;
		}

		[
		Browsable(false),
		DefaultValue(null)
		]
		public AktG_Doc Document
		{
			get
			{
				return (AktG_Doc)m_Document;
			}
			set
			{
				m_Document = value;
			}
		}

		[
		Browsable(false)
		]
		public Rectangle RectBuildingImage
		{
			get
			{
				return m_rectBuildingImage;
			}
			set
			{
				m_rectBuildingImage	= value;
			}
		}

		/// <summary>
		/// Recalculates the document rectangle before the base update, so the base view works with
		/// current bounds; without a document nothing happens.
		/// </summary>
		public override void OnUpdate()
		{
			if((Document != null)){
                Document.RecalcRectDoc();
                base.OnUpdate();
            }
		}

		#region protected methods

		
		
		
		/// <summary>
		/// Paint order matters: background image first, then fillings, then outlines, and the
		/// selection copies last so they lie on top.
		/// </summary>
		protected override void OnPaint( PaintEventArgs pe ){
			Graphics g	= pe.Graphics;
			PrepareWindow(ref g);

			if((Document != null)){
                if (Document.BckImage!=null)
                {
                    // The image fills the document rectangle minus a free border of FreiRandBreite
                    // on every side. Example: rect (0,0,500,400) with a border of 10 becomes
                    // (10,10,480,380); at m_fZoom 1.5 and m_fInitZoom 2, a factor of 3, the target
                    // is (30,30,1440,1140).
                    Rectangle rect1 = Document.GetRectDoc(false);
                    rect1.Width -= 2 * Document.FreiRandBreite;
                    rect1.Height -= 2 * Document.FreiRandBreite;
                    rect1.Offset(Document.FreiRandBreite, Document.FreiRandBreite);

                    // The image is scaled by the same factor as the objects, zoom times initial
                    // zoom.
                    Rectangle destRect = new Rectangle(
                        (int)(rect1.Left * m_fZoom * m_fInitZoom), (int)(rect1.Top * m_fZoom * m_fInitZoom),
                        (int)(rect1.Width * m_fZoom * m_fInitZoom), (int)(rect1.Height * m_fZoom * m_fInitZoom));

                    g.DrawImage(Document.BckImage, destRect);

                }
                Document.GetBaseArray().DrawFilling(g, m_fZoom * m_fInitZoom);
				Document.GetBaseArray().Draw(g, m_fZoom*m_fInitZoom);
				m_SelBaseArray.Draw(g, m_fZoom*m_fInitZoom);
			}
		}

		/// <summary>
		/// After a resize, the edit box of the selected group object is moved to match the new
		/// layout; nothing happens without a document, when no group object is selected or when
		/// that entry is not a GroupObject.
		/// </summary>
		protected override void OnResize( EventArgs e )
		{
			base.OnResize( e );

            if (this.Document == null)
                return;
            if (Document.IndselGroupObject < 0) // kein GroupObject selektiert
                return;

            int k = Document.IndselGroupObject;
            if (Document.GetBaseArray()[k] is GroupObject) // OK
            {
                // Requires the parent to be an AktiveGrafik_UC, otherwise the cast throws.
                AktiveGrafik_UC aktGUC = (AktiveGrafik_UC)Parent;

                // GroupObject hat bereits Edit-Box, prüfen ob diese evtl. umpositioniert werden muss

                Graphics g = CreateGraphics();
                PrepareWindow(ref g);
                // Mlname des selektierten GroupObjects holen
                string mlname = ((GroupObject)Document.GetBaseArray()[k]).Mlname;

                int go_prop = ((GroupObject)Document.GetBaseArray()[k]).GO_Property;


                // The box position defaults to the center of the object's bounding rectangle in
                // device coordinates; corners (100,200) and (180,260) give (140,230).
                Rectangle r = Rectangle.Empty;
                ((GroupObject)Document.GetBaseArray()[k]).GetBoundingRect(ref r);
                RectZoomIn(ref r, m_fZoom * m_fInitZoom);

                Point[] ptCenterPt = new Point[2]; // DrawingCoordiante
                ptCenterPt[0] = new Point(r.X, r.Y);
                ptCenterPt[1] = new Point(r.X + r.Width, r.Y + r.Height);

                // Uebergang von Model- zu DrawingCoordiante
                WorldTransform.TransformPoints(g, CoordinateSpace.Device, CoordinateSpace.World, ptCenterPt);

                int nCenterPt_X = (ptCenterPt[0].X + ptCenterPt[1].X) / 2;
                int nCenterPt_Y = (ptCenterPt[0].Y + ptCenterPt[1].Y) / 2;

                Point[] pt = new Point[1]; // DrawingCoordiante
                pt[0] = new Point(nCenterPt_X, nCenterPt_Y);
                int nPointLoc;
                nPointLoc = 0;
                // falls im Archiv das GroßGroupObject schon mit einem EditBox sein sollte
                Hashtable ht = Document.GetHtBaseArray();
                // The hashtable maps an Mlname to an index in the base array, which may be a
                // different entry from the selected one; if that entry has its own edit box
                // location, that point, zoomed and transformed, replaces the center, and nPointLoc
                // comes from it.
                if (ht.ContainsKey(mlname))
                {
                    k = (int)ht[mlname];
                    if (Document.GetBaseArray()[k] is GroupObject &&
                        ((GroupObject)Document.GetBaseArray()[k]).EditBoxLocationIsDefined(ref pt[0], ref nPointLoc))
                    {
                        PointZoomIn(ref pt[0], m_fZoom * m_fInitZoom);
                        WorldTransform.TransformPoints(g, CoordinateSpace.Device, CoordinateSpace.World, pt);
                        nCenterPt_X = pt[0].X;
                        nCenterPt_Y = pt[0].Y;
                    }
                }

                aktGUC.SetNewEditBoxPosition(nCenterPt_X, nCenterPt_Y, nPointLoc);
            }
		}


		/// <summary>
		/// Invalidates only the screen area of one object: its model bounding rectangle is zoomed,
		/// its corners are transformed to device space and the result is grown by 10 pixels on each
		/// side.
		/// </summary>
		public void Invalidate(CBase Base)
		{
			Graphics g = CreateGraphics();
			PrepareWindow(ref g);
			Rectangle r = Rectangle.Empty;
			Base.GetBoundingRect(ref r);
			RectZoomIn(ref r, m_fZoom*m_fInitZoom);
			Point[] p = new Point[2];
			p[0].X = r.X;
			p[0].Y = r.Y;
			p[1].X = r.X + r.Width;
			p[1].Y = r.Y + r.Height;
			WorldTransform.TransformPoints(g, CoordinateSpace.Device, CoordinateSpace.World, p);
			// The top comes from the second corner and the height is the first Y minus the second,
			// which fits a transform that reverses the Y direction; a 40x20 area becomes 60x40,
			// starting 10 pixels further left and up.
			r.X      = p[0].X;
			r.Y      = p[1].Y;
			r.Width  = p[1].X - p[0].X;
			r.Height = p[0].Y - p[1].Y;
			r.Inflate(10, 10);
			Invalidate(r);
		}

		/// <summary>
		/// Adds a copy of the object to the selection and invalidates its area; the document entry
		/// itself is not marked. Update is called only when bRedraw is set, so callers that make
		/// several changes can paint once.
		/// </summary>
		public void Select(CBase Base, int nBase, int index, bool bRedraw)
		{
			m_SelBaseArray.Add(Base.CreateCopy());
			((CBase)m_SelBaseArray[m_SelBaseArray.Count-1]).Selected	= true;
			Invalidate((CBase)m_SelBaseArray[m_SelBaseArray.Count-1]);
			if(bRedraw)
				Update();
		}

		/// <summary>
		/// Removes selection entry i after invalidating its area and clears the hovered index. If
		/// the document still has a selected group object, a fresh selected copy of it is added
		/// back, so that object stays highlighted.
		/// </summary>
		public void Deselect(int i, bool bRedraw)
		{
			Invalidate((CBase)m_SelBaseArray[i]);
            ind_selektion = -1;  
			m_SelBaseArray.RemoveAt(i);

            if (Document != null)
            {
                if (Document.IndselGroupObject >= 0)
                {
                    CBase bs = (CBase)Document.GetBaseArray()[Document.IndselGroupObject];
                    CBase cb = bs.CreateCopy();
                    cb.Selected = true;
                    m_SelBaseArray.Add(cb);
                }
            }

            if (bRedraw)
                Update();
            
		}

		/// <summary>
		/// Invalidates and drops every selection copy, then re-adds a copy of the document's
		/// selected group object, as Deselect does, so the highlight of the active group survives
		/// hover changes.
		/// </summary>
		public void DeselectAll(bool bRedraw)
		{
			foreach(CBase Base in m_SelBaseArray)
				Invalidate(Base);
			m_SelBaseArray.Clear();
			ind_selektion = -1;

            if (Document != null)
            {
                if (Document.IndselGroupObject >= 0)
                {
                    CBase bs = (CBase)Document.GetBaseArray()[Document.IndselGroupObject];
                    CBase cb = bs.CreateCopy();
                    cb.Selected = true;
                    m_SelBaseArray.Add(cb);
                }
            }

			if(bRedraw)
				Update();
		}

		/// <summary>
		/// On a left click with a document, the device point is turned into model coordinates and
		/// the hovered object is acted on. A Ctrl click also captures the mouse and starts the
		/// rubber band at this point for OnMouseMove and OnMouseUp.
		/// </summary>
		protected override void OnMouseDown( MouseEventArgs e )
		{
            if ((e.Button == MouseButtons.Left) && (Document != null))
			{
                if ((ModifierKeys & (Keys.Control)) == Keys.Control)
                {
                    Capture = true;
                    m_point = new Point(e.X, e.Y);
                    m_point2 = m_point;
                }

				Graphics g = CreateGraphics();
				PrepareWindow(ref g);
				Point[] p = new Point[1];
				p[0] = new Point(e.X, e.Y);
				// Uebertragen in die Modelcordinaten
				WorldTransform.TransformPoints(g, CoordinateSpace.World, CoordinateSpace.Device, p);
				// Berücksichtung Zoomen
				PointZoomOut(ref p[0], m_fZoom*m_fInitZoom);
				// -----------------------------------------------------------

                // p[0] ist die Selektionspunkt
                AktiveGrafik_UC aktGUC = (AktiveGrafik_UC)Parent;
                
                // The parent decides first: a result of 1 ends the handling here, before any
                // object is touched.
                if  (aktGUC.KordinateFuerMausklickInGU (p[0].X, p[0].Y) == 1)
                    return;

                if (m_SelBaseArray.Count > 0 && ind_selektion >= 0)
				{
					// was selektiert sein soll

                    if (Document.GetBaseArray()[ind_selektion] is GroupObject)
                    {
                        int k = ind_selektion;
                        string mlname = ((GroupObject)Document.GetBaseArray()[ind_selektion]).Mlname;
                        int go_prop = ((GroupObject)Document.GetBaseArray()[ind_selektion]).GO_Property;
                        
                        // Only group objects with a non-empty Mlname and without bit value 2 set
                        // in GO_Property are edited.
                        bool b = (mlname != "") && ((go_prop & 2) == 0);
                        if (b) 
                        {
                            int iwert = 0;
                            int icheck_box_check_mode = 0;
                            string sfuer_checkbox_edit_box_verkopp = string.Empty;
                            // Asks the parent about a checkbox for this Mlname; a result of 1
                            // means its value changed, so the checkbox status is written back at
                            // once and the property grid value is set further down in place of
                            // opening an editor.
                            int icheckbox_edit_wert_veraendert = aktGUC.IsCheckBoxInActivGraphicSelected(mlname, ref iwert, ref icheck_box_check_mode, ref sfuer_checkbox_edit_box_verkopp);
                            if (icheckbox_edit_wert_veraendert == 1)
                            {
                                aktGUC.UpdateCheckBoxStatusInActiveGraphic(string.Empty, sfuer_checkbox_edit_box_verkopp, iwert, icheck_box_check_mode, mlname);
                            }

                            // Switching to another group object goes through AktGewSatzInPG first;
                            // a result of 1 cancels the click and leaves IndselGroupObject
                            // unchanged.
                            if (Document.IndselGroupObject != ind_selektion)
                            {
                                if (aktGUC.AktGewSatzInPG(mlname) == 1)
                                    return;
                                Document.IndselGroupObject = k;
                            }

                            Rectangle r = Rectangle.Empty;
                            if (Document.GetBaseArray()[k] is GroupObject)
                            {
                                ((GroupObject)Document.GetBaseArray()[k]).GetBoundingRect(ref r);
                                RectZoomIn(ref r, m_fZoom * m_fInitZoom);

                                Point[] ptCenterPt = new Point[2]; // DrawingCoordiante
                                ptCenterPt[0] = new Point(r.X, r.Y);
                                ptCenterPt[1] = new Point(r.X + r.Width, r.Y + r.Height);

                                // Uebergang von Model- zu DrawingCoordiante
                                WorldTransform.TransformPoints(g, CoordinateSpace.Device, CoordinateSpace.World, ptCenterPt);

                                int nCenterPt_X = (ptCenterPt[0].X + ptCenterPt[1].X) / 2;
                                int nCenterPt_Y = (ptCenterPt[0].Y + ptCenterPt[1].Y) / 2;

                                bool b_EigenschaftenSaetzeVorhanden = true;
                                string[] saktive_gruppe_verkoepft_mit_checkbox_oder_edit_box = null;
                                // Gets the edit object for this Mlname and, through the ref
                                // arguments, whether property records exist and which checkboxes
                                // or edit boxes are linked to the group.
                                object oAktiveGroupObject = aktGUC.WFuerAktiveGroupObject(mlname, ref b_EigenschaftenSaetzeVorhanden, ref saktive_gruppe_verkoepft_mit_checkbox_oder_edit_box);
                                
                                

                                if (icheckbox_edit_wert_veraendert == 1)
                                {
                                    // The checkbox value is sent as the string "1" when iwert is 1
                                    // and as "0" for any other value.
                                    string svalue = "0";
                                    if (iwert == 1)
                                        svalue = "1";

                                    aktGUC.UpdateCheckBoxValueInPropertyGrid(sfuer_checkbox_edit_box_verkopp, svalue);
                                }
                                else
                                if (b_EigenschaftenSaetzeVorhanden && oAktiveGroupObject != null)
                                {
                                    Point[] pt = new Point[1]; // DrawingCoordiante
                                    pt[0] = new Point(nCenterPt_X, nCenterPt_Y);
                                    int nPointLoc;
                                    nPointLoc = 0;
                                    // falls im Archiv das GroßGroupObject schon mit einem EditBox sein sollte
                                    Hashtable ht = Document.GetHtBaseArray();
                                    if (ht.ContainsKey(mlname))
                                    {
                                        k = (int)ht[mlname];
                                        if (Document.GetBaseArray()[k] is GroupObject && 
                                            ((GroupObject)Document.GetBaseArray()[k]).EditBoxLocationIsDefined(ref pt[0], ref nPointLoc))
                                        {
                                            PointZoomIn(ref pt[0], m_fZoom * m_fInitZoom);
                                            WorldTransform.TransformPoints(g, CoordinateSpace.Device, CoordinateSpace.World, pt);
                                            nCenterPt_X = pt[0].X;
                                            nCenterPt_Y = pt[0].Y;
                                        }
                                    }

                                    aktGUC.EditierenAktiveGroupObject(oAktiveGroupObject, nCenterPt_X, nCenterPt_Y, nPointLoc, saktive_gruppe_verkoepft_mit_checkbox_oder_edit_box);
                                }
                            }
                        }
                    }
                    else
                        if (Document.GetBaseArray()[ind_selektion] is Text)
                        {
                            // The text is copied and removed from the document while the parent
                            // edits it by index; if TextEditieren returns false, the copy is put
                            // back at the same index, so a failed edit leaves the array as before.
                            Text tx = new Text((Text)Document.GetBaseArray()[ind_selektion]);
                            Document.GetBaseArray().RemoveAt(ind_selektion);

                            if (aktGUC.TextEditieren(ind_selektion) == false)
                                Document.GetBaseArray().Insert(ind_selektion, tx);
                        }

				}
			}
			base.OnMouseDown( e );
		}

		/// <summary>
		/// Ctrl-drag with capture draws the rubber band; any other move hit-tests the model point
		/// and selects the object under the cursor.
		/// </summary>
		protected override void OnMouseMove( MouseEventArgs e ){
			// maßstabsgerecht ztoomen !!
			if(Document == null)
				return;
			Graphics g = CreateGraphics();
			if((e.Button & MouseButtons.Left) == MouseButtons.Left && Capture
				&& ((ModifierKeys & (Keys.Control)) == Keys.Control))
			{
				// The rectangle at the previous corner is drawn again before m_point2 moves and
				// the new rectangle is drawn, all with a changed raster mode and brush that are
				// restored before the DC is released.
				IntPtr hDC = g.GetHdc();
				int oldRop2 = Gdi32.SetROP2(hDC, 6);
				IntPtr hBrush = Gdi32.GetStockObject( 5 );
				IntPtr oldBrush = Gdi32.SelectObject(hDC, hBrush);
				Rectangle r = new Rectangle();
				// The two corners are normalized so the width and height are never negative:
				// m_point (50,80) with m_point2 (20,100) gives X 20, Y 80, width 30, height 20.
				r.X = m_point2.X>=m_point.X ? m_point.X : m_point2.X;
				r.Y = m_point2.Y>=m_point.Y ? m_point.Y : m_point2.Y;
				r.Width = m_point2.X>=m_point.X ? m_point2.X-m_point.X : m_point.X-m_point2.X;
				r.Height = m_point2.Y>=m_point.Y ? m_point2.Y-m_point.Y : m_point.Y-m_point2.Y;
				Gdi32.Rectangle(hDC, r.Left, r.Top, r.Right, r.Bottom);
				m_point2 = new Point(e.X, e.Y);
				r.X = m_point2.X>=m_point.X ? m_point.X : m_point2.X;
				r.Y = m_point2.Y>=m_point.Y ? m_point.Y : m_point2.Y;
				r.Width = m_point2.X>=m_point.X ? m_point2.X-m_point.X : m_point.X-m_point2.X;
				r.Height = m_point2.Y>=m_point.Y ? m_point2.Y-m_point.Y : m_point.Y-m_point2.Y;
				Gdi32.Rectangle(hDC, r.Left, r.Top, r.Right, r.Bottom);
				Gdi32.SelectObject(hDC, oldBrush);
				Gdi32.SetROP2(hDC, oldRop2);
				g.ReleaseHdc( hDC );
			}
			else
			{
				// Mouse-Koordinaten (WSUC)
				Point mp	= new Point(e.X, e.Y);
				PrepareWindow(ref g);
				Point[] p = new Point[1];
				p[0] = new Point(e.X, e.Y);
				// Uebergang in die Modelcordinaten
				WorldTransform.TransformPoints(g, CoordinateSpace.World, CoordinateSpace.Device, p);
				// Berücksichtung Zoomen
				PointZoomOut(ref p[0], m_fZoom*m_fInitZoom);
				//--------------------------------------------
				CBase selBase			= null;
				int selIndex			= 0;
                // The check skips the hit test when m_fInitZoom is about zero, which would break
                // the division. Tolerance example: 10 / 2 + 0.5 rounds down to 5 at an initial
                // zoom of 2, and 10 / 0.4 + 0.5 gives 25.
                if (Math.Abs(m_fInitZoom) > 1e-8 && Document != null)
                    selIndex = Document.GetBaseArray().GetSelected(p[0],
                        (int)(TOLERANCE_BY_SELECTION / m_fInitZoom + 0.5f), 1, ref selBase);

                // Only group objects can be hovered into the selection: bit value 2 in GO_Property
                // rules an object out, and the parent can refuse it through
                // InfoAboutAktiveGroupObject; anything else clears the selection.
                bool b_selektion = selBase is GroupObject;
                if (b_selektion)
                {
                    
                    int go_prop = ((GroupObject)selBase).GO_Property;
                    if ((go_prop & 2) != 0)
                        b_selektion = false;
                   
                    if (b_selektion)
                    {
                        AktiveGrafik_UC aktGUC = (AktiveGrafik_UC)Parent;
                        string mlname = ((GroupObject)selBase).Mlname;                                
                        b_selektion = aktGUC.InfoAboutAktiveGroupObject(mlname); // false, wenn Opt-Button und inerre DLG nicht dargestellt
                    }


                }

                // The old selection is cleared without a redraw, so only Select repaints, and
                // ind_selektion records the hit for the next mouse click.
                if(selBase != null && b_selektion != false)
                {
                    DeselectAll(false);
                    Select(selBase, selIndex, 1, true);
                    ind_selektion = selIndex;
                }
                else
                    DeselectAll(false);
				// ------------------------------
			}
			base.OnMouseMove( e );
		}

		/// <summary>
		/// Ends a Ctrl rubber band when neither zoom nor move mode is active: the whole view is
		/// repainted to remove the band, capture is released and both corners are turned into a
		/// normalized model rectangle.
		/// </summary>
		protected override void OnMouseUp( MouseEventArgs e )
		{
			if(e.Button == MouseButtons.Left &&  m_Zoom == false && m_Move == false
                && ((ModifierKeys & (Keys.Control)) == Keys.Control) && Document != null)
			{
				Invalidate();
				Update();
				
				Capture = false;
				Graphics g	= CreateGraphics();
				PrepareWindow(ref g);
                Point[] p = new Point[2];
                p[0] = m_point; p[1] = m_point2;
                WorldTransform.TransformPoints(g, CoordinateSpace.World, CoordinateSpace.Device, p);
                PointZoomOut(ref p[0], m_fZoom*m_fInitZoom);
                PointZoomOut(ref p[1], m_fZoom*m_fInitZoom);
                Rectangle rs = new Rectangle();
				rs.X = p[1].X>=p[0].X ? p[0].X : p[1].X;
				rs.Y = p[1].Y>=p[0].Y ? p[0].Y : p[1].Y;
				rs.Width = p[1].X>=p[0].X ? p[1].X-p[0].X : p[0].X-p[1].X;
				rs.Height = p[1].Y>=p[0].Y ? p[1].Y-p[0].Y : p[0].Y-p[1].Y;
				Rectangle r = new Rectangle();
			    
                AktiveGrafik_UC aktGUC = (AktiveGrafik_UC)Parent;
                // Only the end corner of the drag is passed to the parent; a result of 1 stops the
                // selection.
                if (aktGUC.KordinateFuerMausklickInGU(p[1].X, p[1].Y)==1)
                    return;
                
                
                // Every object whose bounding rectangle lies wholly inside the band is marked
                // Selected in the document itself, and ind_selektion ends at the last such index;
                // group objects also go through the edit steps used in OnMouseDown.
                for(int i = 0; i  < Document.GetBaseArray().Count; i++)
				{
					((CBase)Document.GetBaseArray()[i]).GetBoundingRect(ref r);
					if(rs.Contains(r) == true)
					{
						ind_selektion = i;
						((CBase)Document.GetBaseArray()[ind_selektion]).Selected = true;
                        if (Document.GetBaseArray()[ind_selektion] is GroupObject)
						{
							int k = ind_selektion;
							string mlname = ((GroupObject)Document.GetBaseArray()[ind_selektion]).Mlname;
                            int go_prop = ((GroupObject)Document.GetBaseArray()[ind_selektion]).GO_Property;
                            if ((mlname != "") && ((go_prop & 2) == 0)) 
							{
                                // As on a click, changing the selected group object needs
                                // AktGewSatzInPG not to return 1; a result of 1 returns at once,
                                // so objects later in the array are not checked.
                                if (Document.IndselGroupObject != ind_selektion)
                                {
                                    if (aktGUC.AktGewSatzInPG(mlname) == 1)
                                        return;
                                    Document.IndselGroupObject = k;
                                }

                                Rectangle r1 = Rectangle.Empty;
                                if (Document.GetBaseArray()[k] is GroupObject)
                                {
                                    ((GroupObject)Document.GetBaseArray()[k]).GetBoundingRect(ref r1);
                                    RectZoomIn(ref r1, m_fZoom * m_fInitZoom);

                                    Point[] ptCenterPt = new Point[2]; // DrawingCoordiante
                                    ptCenterPt[0] = new Point(r1.X, r1.Y);
                                    ptCenterPt[1] = new Point(r1.X + r1.Width, r1.Y + r1.Height);

                                    // Uebergang von Model- zu DrawingCoordiante
                                    WorldTransform.TransformPoints(g, CoordinateSpace.Device, CoordinateSpace.World, ptCenterPt);

                                    int nCenterPt_X = (ptCenterPt[0].X + ptCenterPt[1].X) / 2;
                                    int nCenterPt_Y = (ptCenterPt[0].Y + ptCenterPt[1].Y) / 2;

                                    bool b_EigenschaftenSaetzeVorhanden = true;
                                    string[] saktive_gruppe_verkoepft_mit_checkbox_oder_edit_box = null;
                                    object oAktiveGroupObject = aktGUC.WFuerAktiveGroupObject(mlname, ref b_EigenschaftenSaetzeVorhanden, ref saktive_gruppe_verkoepft_mit_checkbox_oder_edit_box);

                                    if (b_EigenschaftenSaetzeVorhanden && oAktiveGroupObject != null)
                                    {
                                        Point[] pt = new Point[1]; // DrawingCoordiante
                                        pt[0] = new Point(nCenterPt_X, nCenterPt_Y);
                                        int nPointLoc;
                                        nPointLoc = 0;
                                        // falls im Archiv das GroßGroupObject schon mit einem EditBox sein sollte
                                        Hashtable ht = Document.GetHtBaseArray();
                                        if (ht.ContainsKey(mlname))
                                        {
                                            k = (int)ht[mlname];
                                            if (Document.GetBaseArray()[k] is GroupObject && 
                                                ((GroupObject)Document.GetBaseArray()[k]).EditBoxLocationIsDefined(ref pt[0], ref nPointLoc))
                                            {
                                                PointZoomIn(ref pt[0], m_fZoom * m_fInitZoom);
                                                WorldTransform.TransformPoints(g, CoordinateSpace.Device, CoordinateSpace.World, pt);
                                                nCenterPt_X = pt[0].X;
                                                nCenterPt_Y = pt[0].Y;
                                            }
                                        }

                                        aktGUC.EditierenAktiveGroupObject(oAktiveGroupObject, nCenterPt_X, nCenterPt_Y, nPointLoc, saktive_gruppe_verkoepft_mit_checkbox_oder_edit_box);
                                    }
                                }
							}							
						}
					}
				}
			}
			base.OnMouseUp( e );
            // After the base class has handled the release, a left release in zoom or move mode
            // tells the parent that the zoom has ended.
            if (e.Button == MouseButtons.Left)
            {
                if (m_Zoom || m_Move)    // nach Zoom
                {

                    AktiveGrafik_UC aktGUC = (AktiveGrafik_UC)Parent;
                    aktGUC.ZoomEnden();

                }
            }

		}

        #endregion
    }
}
