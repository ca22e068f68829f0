/*
 * Builds a 2D line drawing of a fixture on a part: two gray blocks, a green box for the fixture,
 * three straight axis arrows and three rotation arrows, all stored as Line objects in m_BaseArray.
 * FillBaseArray stores the view type in m_ansicht and works out anchor points and lengths.
 * QuaderZeichnen, PfeileZeichnen and RotPfeileZeichnen each turn their 3D points into screen
 * points through UmrechnungKoord_von_GKS_in_2D. That method places a point with Transformation3D,
 * rotates it into the chosen view with Transformation3D1 and keeps x and y. The projection reads
 * m_ansicht, so FillBaseArray must set it before any drawing call. RecalcRectDoc then derives the
 * document rectangle from the stored lines, and DeleteContents empties the array, because
 * FillBaseArray only appends.
 */
using System;
using System.Drawing;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.Nem_AktiveGrafik;
using Dormebex.NBase.Objects;
using Dormebex.NBase.Document;
using Dormebex.FertigteileGUI.PG_Data;

namespace Dormebex.FertigteileGUI.UserControls
{
    public class Einbauteil_Grafik_Doc : BaseDoc
	{

	    /// <summary>
	    /// Holds every Line the drawing methods produce. Only DeleteContents removes entries, so
	    /// calling FillBaseArray twice without clearing draws every shape twice.
	    /// </summary>
	    protected BaseArray  m_BaseArray= new BaseArray ();
        /// <summary>
        /// FillBaseArray sets this view. UmrechnungKoord_von_GKS_in_2D reads it to pick the view
        /// rotation, and RotPfeileZeichnen reads it to pick how each rotation arrow is laid out.
        /// </summary>
        private AnsichtTyp m_ansicht;

    	public Einbauteil_Grafik_Doc()
            : base()
		{
		}

        public BaseArray GetBaseArray()
        {
            return m_BaseArray;
        }

        public override void DeleteContents()
        {
            // Removes the drawn lines before the base class does its own reset.
            m_BaseArray.Clear();
            base.DeleteContents();
        }

        /// <summary>
        /// aktobj picks which of six arrows is drawn red: 1–3 are the straight x, y and z arrows,
        /// 4–6 the rotation arrows, and any other value leaves them all blue. After the arrows, the
        /// fixture itself is drawn as a green 150×40×80 box with line width 1. It is rotated by
        /// bautlage.RotationX/Y/Z and shifted to the anchor plus bautlage.X/Y/Z.
        /// </summary>
        public void FillBaseArray(PG_FixtureLage_Data bautlage, int aktobj, AnsichtTyp anstyp)
        {
            // Any exception shows a message box and is then swallowed; lines added before the
            // failure stay in m_BaseArray.
            try
            {
                //Abmessungen des Einbauteils
                int dgd = 150;

                // Stored first, because every projection below depends on it.
                m_ansicht = anstyp;

                //Größe der Quader
                int gpx = 400;
                // gpx×gpy×gpz is the first gray block, placed at the origin; gx×gy×gz is the
                // second block.
                int gpy = 340;
                int gpz = 600;
                int gx = 1000;
                int gy = 250;
                int gz = 600;

                // dx and dy are the fixture box's y and z sizes (its x size is dgd); they also
                // lengthen the y and z arrows below.
                int dx = 40;
                int dy = 80;
                double win = 0;

                // win gets 150, 30, 330 or 210 for the four oblique views and 0 otherwise, and is
                // passed on to the drawing methods.
                switch (m_ansicht)
                {
                    case AnsichtTyp.ANSICHT_LINKS_VORNE:
                        win = 150;
                        break;
                    case AnsichtTyp.ANSICHT_RECHTS_VORNE:
                        win = 30;
                        break;
                    case AnsichtTyp.ANSICHT_LINKS_HINTEN:
                        win = 330;
                        break;
                    case AnsichtTyp.ANSICHT_RECHTS_HINTEN:
                        win = 210;
                        break;
                    case AnsichtTyp.ANSICHT_VORNE:
                        win = 0;
                        break;
                    case AnsichtTyp.ANSICHT_HINTEN:
                        win = 0;
                        break;
                } //switch

                // Used both as the barb length of every arrowhead and, in RotPfeileZeichnen, as
                // the length of the rotation arrow's straight tip segment.
                int lngpf = 35;         //Länge des Pfeils
                // lgplin, dgplin and hgplin are base lengths added to the x, y and z arrow
                // lengths.
                int lgplin = 250;

                int dgplin = 300;
                
                int hgplin = 230;
                // Passed as winpf, the arrowhead opening angle in degrees, so each barb sits 20°
                // off the shaft.
                double durchm = 40;

                

                // Abmessungen Pfeil
                int pdgd = 100;   //Durchmesser
                // hgd, lgd and hgd1 pull each rotation arrow back from the tip of its straight
                // axis arrow by that many units.
                int hgd = 90;
                int lgd = 100;
                int hgd1 = 70;

                //Dreibein als Position des Bauteiles im Raum
                int x = System.Math.Max(0, (int)bautlage.X + dgd) + lgplin;
                // Each arrow length is the fixture position plus the box size on that axis,
                // clamped at 0, plus a base length. Example: Y = 50 gives max(0, 90) + 300 = 390;
                // Y = -100 gives 0 + 300 = 300.
                int y = System.Math.Max(0, (int)bautlage.Y + dx) + dgplin;
                int z = System.Math.Max(0, (int)bautlage.Z + dy) + hgplin;
                // x1, y1, z1 is the anchor all arrows start from, chosen by EinbauteilLage: 1
                // gives (200, 340, 600), 2 gives (400, 340, 600), 3 gives (400, 340, 0), and any
                // other value leaves (0, 0, 0).
                int x1 = 0, y1 = 0, z1 = 0;
                if (bautlage.EinbauteilLage == 1)
                {
                    x1 = gpx / 2;
                    y1 = gpy;
                    z1 = gpz;
                }
                else if (bautlage.EinbauteilLage == 2)
                {
                    x1 = gpx;
                    y1 = gpy;
                    z1 = gpz;
                }
                else if (bautlage.EinbauteilLage == 3)
                {
                    x1 = gpx;
                    y1 = gpy;
                    z1 = 0;
                }

                // First gray block at the origin, with no rotation or shift and width 0.
                QuaderZeichnen(0, 0, 0, 0, 0, 0, 0, 0, 0, gpx, gpy, gpz, win, 0, Color.Gray, Color.Gray);

                // The second block starts at half the first block's x width, on its far y face, so
                // the two blocks touch.
                QuaderZeichnen(gpx / 2, gpy, 0, 0, 0, 0, 0, 0, 0, gx, gy, gz, win, 0, Color.Gray, Color.Gray);

                //verschiebung der x- ; y- ; und z- Achse

                //Pfeil
                if ((m_ansicht != AnsichtTyp.ANSICHT_LINKS) && (m_ansicht != AnsichtTyp.ANSICHT_RECHTS))
                {
                    // The x arrow is skipped in the LINKS and RECHTS views. There the view
                    // rotation sends x to the dropped axis, so the arrow would shrink to a point.
                    if (aktobj == 1)
                    {
                        // Runs from the anchor by length x along the x axis; red marks the
                        // selected object.
                        PfeileZeichnen(x1, y1, z1, x, 0, 0, lngpf, durchm, 0, Color.Red, Color.Red);
                    }
                    else
                    {
                        PfeileZeichnen(x1, y1, z1, x, 0, 0, lngpf, durchm, 0, Color.Blue, Color.Blue);
                    }
                }

                // The y arrow is skipped in VORNE and HINTEN, where y is the dropped axis.
                if ((m_ansicht != AnsichtTyp.ANSICHT_VORNE) && (m_ansicht != AnsichtTyp.ANSICHT_HINTEN))
                {
                    if (aktobj == 2)
                    {
                        PfeileZeichnen(x1, y1, z1, 0, y, 0, lngpf, durchm, 0, Color.Red, Color.Red);
                    }
                    else
                    {
                        PfeileZeichnen(x1, y1, z1, 0, y, 0, lngpf, durchm, 0, Color.Blue, Color.Blue);
                    }
                }

                // The z arrow is skipped in GRUNDRISS, the plan view that keeps x and y unchanged.
                if (m_ansicht != AnsichtTyp.ANSICHT_GRUNDRISS)
                {
                    if (aktobj == 3)
                    {
                        PfeileZeichnen(x1, y1, z1, 0, 0, z, lngpf, durchm, 0, Color.Red, Color.Red);
                    }
                    else
                    {
                        PfeileZeichnen(x1, y1, z1, 0, 0, z, lngpf, durchm, 0, Color.Blue, Color.Blue);
                    }
                }


                //Drehpfeil 
                if ((m_ansicht != AnsichtTyp.ANSICHT_LINKS) && (m_ansicht != AnsichtTyp.ANSICHT_RECHTS))
                {
                    if (aktobj == 4)
                    {
                        // The rotation arrow about x sits on the x axis, hgd units short of the
                        // straight arrow's tip.
                        RotPfeileZeichnen(x1 + x - hgd, y1, z1, win, pdgd, 1, lngpf, durchm, 0, Color.Red, Color.Red);

                    }
                    else
                    {
                        RotPfeileZeichnen(x1 + x - hgd, y1, z1, win, pdgd, 1, lngpf, durchm, 0, Color.Blue, Color.Blue);

                    }
                }

                if ((m_ansicht != AnsichtTyp.ANSICHT_VORNE) && (m_ansicht != AnsichtTyp.ANSICHT_HINTEN))
                {

                    if (aktobj == 5)
                    {
                        // The rotation arrow about y sits lgd units short of the y arrow's tip.
                        RotPfeileZeichnen(x1, y1 + y - lgd, z1, win, pdgd, 2, lngpf, durchm, 0, Color.Red, Color.Red);

                    }
                    else
                    {
                        RotPfeileZeichnen(x1, y1 + y - lgd, z1, win, pdgd, 2, lngpf, durchm, 0, Color.Blue, Color.Blue);

                    }
                }
                if (m_ansicht != AnsichtTyp.ANSICHT_GRUNDRISS)
                {
                    if (aktobj == 6)
                    {
                        // The rotation arrow about z sits hgd1 units short of the z arrow's tip.
                        RotPfeileZeichnen(x1, y1, z1 + z - hgd1, win, pdgd, 3, lngpf, durchm, 0, Color.Red, Color.Red);

                    }
                    else
                    {
                        RotPfeileZeichnen(x1, y1, z1 + z - hgd1, win, pdgd, 3, lngpf, durchm, 0, Color.Blue, Color.Blue);

                    }
                }


                //Einbauteil
                QuaderZeichnen(0, 0, 0, x1+(int)bautlage.X, y1+(int)bautlage.Y, z1+(int)bautlage.Z, bautlage.RotationX, bautlage.RotationY, bautlage.RotationZ, dgd, dx, dy, win, 1,Color.Green,Color.Green);

            } //try
            catch
            {
				System.Windows.Forms.MessageBox.Show(null, "Error in the function FillBaseArray()", "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Hand);			
            } //catch

        }//FillBaseArray


        /// <summary>
        /// Quader zeichnen
        /// </summary>
        public void QuaderZeichnen(int eingpx, int eingpy, int eingpz, int dltx, int dlty, int dltz, double rotx, double roty,double rotz, int dx, int dy, int dz, double win, int width, Color col, Color selcol)
        {
            // Corners 0–3 lie on the face at y = eingpy and corners 4–7 on the face at y = eingpy
            // + dy, in the same x/z order, so corners i and i+4 share an edge.
            System.Drawing.Point[] P = new System.Drawing.Point[8];


            // Punkte eintragen
            int imx=0, imy=0;
            // Each corner is rotated about the local origin by rotx, roty and rotz, shifted by
            // dlt, then projected; eingp offsets the corner before the rotation.
            UmrechnungKoord_von_GKS_in_2D(eingpx, eingpy, eingpz, dltx, dlty, dltz, rotx, roty,rotz,win, ref imx, ref imy);

            P[0] = new System.Drawing.Point(imx, imy);

            UmrechnungKoord_von_GKS_in_2D(eingpx + dx, eingpy, eingpz, dltx, dlty, dltz, rotx, roty,rotz, win, ref imx, ref imy);
            P[1] = new System.Drawing.Point(imx, imy);

            UmrechnungKoord_von_GKS_in_2D(eingpx + dx, eingpy, eingpz + dz, dltx, dlty, dltz, rotx, roty,rotz, win, ref imx, ref imy);
            P[2] = new System.Drawing.Point(imx, imy);

            UmrechnungKoord_von_GKS_in_2D(eingpx, eingpy, eingpz + dz, dltx, dlty, dltz, rotx, roty,rotz, win, ref imx, ref imy);
            P[3] = new System.Drawing.Point(imx, imy);

            UmrechnungKoord_von_GKS_in_2D(eingpx, eingpy + dy, eingpz, dltx, dlty, dltz, rotx, roty,rotz, win, ref imx, ref imy);
            P[4] = new System.Drawing.Point(imx, imy);

            UmrechnungKoord_von_GKS_in_2D(eingpx + dx, eingpy + dy, eingpz, dltx, dlty, dltz, rotx, roty,rotz, win, ref imx, ref imy);
            P[5] = new System.Drawing.Point(imx, imy);

            UmrechnungKoord_von_GKS_in_2D(eingpx + dx, eingpy + dy, eingpz + dz, dltx, dlty, dltz, rotx, roty,rotz, win, ref imx, ref imy);
            P[6] = new System.Drawing.Point(imx, imy);

            UmrechnungKoord_von_GKS_in_2D(eingpx, eingpy + dy, eingpz + dz, dltx, dlty, dltz, rotx, roty,rotz, win, ref imx, ref imy);
            P[7] = new System.Drawing.Point(imx, imy);

            // Draws the two y faces as closed quads. Edges 0–1 and 3–0 use selcol as their normal
            // color, while 1–2 and 2–3 use col; FillBaseArray passes equal colors, so all edges
            // look alike.
            for (int i = 0; i < 2; i++)
                {

                    Line ln = new Line(P[i * 4], P[1 + i * 4], width, selcol,selcol);
			        m_BaseArray.Add(ln);

                    Line ln1 = new Line(P[1 + i * 4], P[2 + i * 4], width, col, selcol);
                    m_BaseArray.Add(ln1);

                    Line ln2 = new Line(P[2 + i * 4], P[3 + i * 4], width, col, selcol);
                    m_BaseArray.Add(ln2);

                    Line ln3 = new Line(P[3 + i * 4], P[i * 4], width, selcol, selcol);
                    m_BaseArray.Add(ln3);
                }

            // Four edges join the two faces, giving 12 lines per box.
            for (int i = 0; i < 4; i++)
                {
                    Line ln = new Line(P[i], P[i + 4], width, selcol, selcol);
                    m_BaseArray.Add(ln);
                }
        }//Quader zeichnen

        //Rotpfeile rotation ohne ausgabepunkt
        public void RotPfeileZeichnen(int deltax, int deltay, int deltaz, double win, int durchm, int richt, int lngpf, double winpf, int width, Color col, Color selcol)
        {
            //Test für die Kleinrichtung in der entsprechenden Ansicht
            int testior = -1;
            // geschw is the chord length, 1.4 times the diameter. With durchm 100 it is 140, so
            // the chord ends sit 70 units on either side of the centre.
            int geschw = (int)(durchm* 1.4);
            int grx1 =0, gry1 = 0, grx2 = 0, gry2 = 0;
            int us = 0, ut = 0;
            int geschw1 = 0, geschw2 = 0;
            int deltax1 = 0;

            //verschiebung des Kreis um den Drehwinkel
            if (richt == 1)
            {
                // For each axis and view, testior picks either 3D drawing (it stays -1) or a flat
                // 2D half circle turned to 90, 180 or 270. One of geschw1, geschw2 or deltax1 sets
                // whether the chord runs along x, y or z. Example: rotation about x in
                // ANSICHT_VORNE is drawn flat at 270 with the chord along z.
                switch (m_ansicht)
                {
                    case AnsichtTyp.ANSICHT_GRUNDRISS:
                        testior = 270;
                        geschw2 = geschw / 2;
                        break;
                    case AnsichtTyp.ANSICHT_VORNE:
                        testior = 270;
                        deltax1 = geschw / 2;
                        break;
                    case AnsichtTyp.ANSICHT_HINTEN:
                        testior = 90;
                        deltax1 = geschw / 2;
                        break;
                    default:
                        geschw2 = geschw / 2;
                        break;
                }//switch

            }//1
            else if (richt == 2)
            {
                // For rotation about y, the side views draw flat with the chord along z, the plan
                // view draws flat at 180 with the chord along x, and the other views draw in 3D
                // with the chord along x.
                switch (m_ansicht)
                {
                    case AnsichtTyp.ANSICHT_RECHTS:
                        testior = 270;
                        deltax1 = geschw / 2;
                        break;
                    case AnsichtTyp.ANSICHT_LINKS:
                        testior = 90;
                        deltax1 = geschw / 2;
                        break;
                    case AnsichtTyp.ANSICHT_GRUNDRISS:
                        testior = 180;
                        geschw1 = geschw / 2;
                        break;
                    default:
                        geschw1 = geschw / 2;
                        break;
                }//switch
            }//2
            else if (richt == 3)
            {
                // For rotation about z, the four straight elevations draw flat at 180; the plan
                // and oblique views draw in 3D with the chord along x.
                switch (m_ansicht)
                {
                    case AnsichtTyp.ANSICHT_VORNE:
                        testior = 180;
                        geschw1 = geschw / 2;
                        break;
                    case AnsichtTyp.ANSICHT_HINTEN:
                        testior = 180;
                        geschw1 = geschw / 2;
                        break;
                    case AnsichtTyp.ANSICHT_LINKS:
                        testior = 180;
                        geschw2 = geschw / 2;
                        break;
                    case AnsichtTyp.ANSICHT_RECHTS:
                        testior = 180;
                        geschw2 = geschw / 2;
                        break;
                    default:
                        geschw1 = geschw / 2;
                        break;
                }//switch
            }//3
           



            //rotation innerhalb der Ebene (0)
			UmrechnungKoord_von_GKS_in_2D( deltax+geschw1, deltay+geschw2, deltaz+deltax1, 0, 0, 0, 0, 0,0, win, ref grx1, ref gry1);
			// The chord ends are projected with no rotation or offset; in the flat cases their
			// midpoint becomes the arc centre.
			UmrechnungKoord_von_GKS_in_2D(deltax-geschw1, deltay-geschw2, deltaz-deltax1, 0, 0, 0, 0, 0,0, win, ref grx2, ref gry2);
			
            //grafische Ausgabe der ersten Verbindungslinie der Viertelkreise
			System.Drawing.Point	pgr1 = new System.Drawing.Point(grx1,gry1);
		    System.Drawing.Point	pgr2 = new System.Drawing.Point(grx2,gry2);
			
			Line lngr= new Line(pgr1,pgr2,width,col,selcol);
			m_BaseArray.Add(lngr);

            //zeichnen der Viertelkreise
            int anzlin=12;
            double winkel=0;
            // 180/12 is integer division and gives exactly 15, so 12 steps cover 0° to 180°, a
            // half circle.
            double winkel1=180/anzlin;
            int rx1=0,rx2=0,ry1=0,ry2=0;
            double rgksx1, rgksy1;
            double rgksx2, rgksy2;
            double r;



            // Each pass draws one 15° segment, from winkel to winkel + 15.
            for (int i = 0; i < anzlin; i++)
            {
                //Berechnungrotpfeil
                rx1 = 0;
                rx2 = 0;
                ry1 = 0;
                ry2 = 0;
             

                // The radius is half of durchm, which is 50 for the value FillBaseArray passes.
                r = durchm / 2d;

                // Each offset is cast to int on its own, truncating toward zero, so a segment end
                // can move by up to one unit.
                rgksx1 = r * System.Math.Cos((winkel * 2 * System.Math.PI) / 360d);
                rgksy1 = r * System.Math.Sin((winkel * 2 * System.Math.PI) / 360d);

                winkel = winkel + winkel1;
                
                rgksx2 = r * System.Math.Cos((winkel * 2 * System.Math.PI) / 360d);
                rgksy2 = r * System.Math.Sin((winkel * 2 * System.Math.PI) / 360d);
       


                // In the 3D case the arc is built in the plane across the rotation axis and then
                // projected, so it appears foreshortened in oblique views. Axis 1 uses the y–z
                // plane, axis 2 the x–z plane and axis 3 the x–y plane with y mirrored. Any other
                // richt skips the segment.
                if (testior < 0)
                {
                    if (richt == 1)
                    {
                        UmrechnungKoord_von_GKS_in_2D(deltax,deltay+(int)rgksx1, deltaz+ (int)rgksy1, 0, 0, 0, 0, 0,0, win, ref rx1, ref ry1);
                        UmrechnungKoord_von_GKS_in_2D(deltax, deltay + (int)rgksx2, deltaz + (int)rgksy2, 0, 0, 0, 0, 0, 0, win, ref rx2, ref ry2);
                    
                    }//1

                    else if (richt == 2)
                    {
                        UmrechnungKoord_von_GKS_in_2D(deltax + (int)rgksx1, deltay, deltaz + (int)rgksy1, 0, 0, 0, 0, 0, 0, win, ref rx1, ref ry1);
                        UmrechnungKoord_von_GKS_in_2D(deltax + (int)rgksx2, deltay, deltaz + (int)rgksy2, 0, 0, 0, 0, 0, 0, win, ref rx2, ref ry2);
                    
                    }//2
                    else if (richt == 3)
                    {
                        UmrechnungKoord_von_GKS_in_2D(deltax + (int)rgksx1, deltay - (int)rgksy1, deltaz, 0, 0, 0, 0, 0, 0, win, ref rx1, ref ry1);
                        UmrechnungKoord_von_GKS_in_2D(deltax + (int)rgksx2, deltay - (int)rgksy2, deltaz, 0, 0, 0, 0, 0, 0, win, ref rx2, ref ry2);
                    
                    }//3
                    else
                    {
                        continue;
                    }
                }
                else
                {
                    // In the flat case the arc is drawn directly in screen coordinates around the
                    // chord midpoint.
                    int mx, my;
                    mx = (grx1 + grx2) / 2;
                    my = (gry1 + gry2) / 2;
                    // At 180 the arc runs from (mx-50, my) over (mx, my-50) to (mx+50, my): the
                    // upper half on screen.
                    if (testior==180){
                        rx1 = mx - (int)rgksx1;
                        ry1 = my - (int)rgksy1;
                        rx2 = mx - (int)rgksx2;
                        ry2 = my - (int)rgksy2;
                    }
                    else if (testior==270)
                    {
                        // At 270 the arc runs from (mx, my+50) over (mx-50, my) to (mx, my-50):
                        // the left half.
                        rx1 = mx -(int)rgksy1;
                        ry1 = my + (int)rgksx1;
                        rx2 = mx - (int)rgksy2;
                        ry2 = my + (int)rgksx2;
                    }
                    else if (testior==90)
                    {
                        // At 90 the arc runs from (mx, my-50) over (mx+50, my) to (mx, my+50): the
                        // right half.
                        rx1 = mx + (int)rgksy1;
                        ry1 = my - (int)rgksx1;
                        rx2 =mx + (int)rgksy2;
                        ry2 = my - (int)rgksx2;
                    }
                }// else

                System.Drawing.Point pgr11 = new System.Drawing.Point(rx1, ry1);
                System.Drawing.Point pgr22 = new System.Drawing.Point(rx2, ry2);

                Line lngr1 = new Line(pgr11, pgr22, width, col, selcol);
                m_BaseArray.Add(lngr1);
            }

            //Pfeil an dem Rotpfeil
            int decx = 0, decy = 0, decx1 = 0, decy1 = 0;


            //DrehPfeilBerechung
			int pfx   =(int)(lngpf*System.Math.Cos(winpf * 2 * System.Math.PI / 360));
			// pfx and pfy give the tip's second segment, lngpf long at angle winpf. With 35 and
			// 40° they truncate to 26 and 22.
			int pfy   =(int)(lngpf*System.Math.Sin(winpf * 2 * System.Math.PI / 360));


            // dec is the tip's base at the arc end, dec1 ends a straight segment of length lngpf,
            // and us ends a second segment at angle winpf. The two lines from dec form the tip.
            if (testior < 0)
            {
                if (richt == 1)
                {
                    // For rotation about x the tip starts at y = deltay minus the radius, and its
                    // straight segment runs along z.
                    UmrechnungKoord_von_GKS_in_2D(deltax, deltay - (durchm/ 2), deltaz, 0, 0, 0,0,0,0, win, ref decx, ref decy);
                    UmrechnungKoord_von_GKS_in_2D(deltax, deltay - (durchm / 2), deltaz + lngpf, 0, 0, 0,0,0,0, win, ref decx1, ref decy1);
                    UmrechnungKoord_von_GKS_in_2D(deltax, deltay - (durchm / 2) + pfy, deltaz + pfx, 0, 0, 0, 0,0,0,win, ref us, ref ut);
                }//1
                else if (richt == 2)
                {
                    UmrechnungKoord_von_GKS_in_2D(deltax + (durchm / 2), deltay, deltaz, 0, 0, 0, 0, 0, 0, win, ref decx, ref decy);
                    UmrechnungKoord_von_GKS_in_2D(deltax + (durchm / 2) - pfy, deltay, deltaz + pfx, 0, 0, 0, 0, 0, 0, win, ref decx1, ref decy1);
                    UmrechnungKoord_von_GKS_in_2D(deltax + (durchm / 2), deltay, deltaz + lngpf, 0, 0, 0, 0, 0, 0, win, ref us, ref ut);
                }//2
                else if (richt == 3)
                {
                    UmrechnungKoord_von_GKS_in_2D(deltax + (durchm / 2), deltay, deltaz, 0, 0, 0, 0, 0, 0, win, ref decx, ref decy);
                    UmrechnungKoord_von_GKS_in_2D(deltax + (durchm / 2) - pfy, deltay - pfx, deltaz, 0, 0, 0, 0, 0, 0, win, ref decx1, ref decy1);
                    UmrechnungKoord_von_GKS_in_2D(deltax + (durchm / 2), deltay - lngpf, deltaz, 0, 0, 0, 0, 0, 0, win, ref us, ref ut);
                }//3
                
            }
            else
            {
                // The flat case uses the same chord midpoint as the arc.
                int mx, my;
                mx = (grx1 + grx2) / 2;
                my = (gry1 + gry2) / 2;
                // At 180 the base is the arc end (mx+50, my). The straight segment goes 35 units
                // up, and with the default values the second segment ends at (mx+28, my-26).
                if (testior == 180)
                {
                    decx = mx + (durchm / 2);
                    decy = my;
                    decx1 = mx + (durchm / 2);
                    decy1 = my - lngpf;
                    us =  mx + (durchm / 2) - pfy;
                    ut =  my - pfx;
                }
                else if (testior == 270)
                {
                    // At 270 the base is the arc end (mx, my-50), and the straight segment points
                    // left.
                    decx = mx;
                    decy = my - durchm / 2;
                    decx1 = mx - lngpf;
                    decy1 = my - (durchm / 2);
                    us =  mx - (durchm / 2) + pfy;
                    ut =  my - pfx;
                }
                else if (testior == 90)
                {
                    // At 90 the base is the arc end (mx, my+50), and the straight segment points
                    // right.
                    decx =  mx;
                    decy =  my + durchm / 2;
                    decx1 =mx + lngpf;
                    decy1 = my + durchm / 2;
                    us = mx + durchm / 2 - pfy;
                    ut = my + pfx;
                }
                
            }//else

            



            System.Drawing.Point pgr111 = new System.Drawing.Point(decx, decy);   
			System.Drawing.Point pgr222 = new System.Drawing.Point(decx1,decy1);
            System.Drawing.Point pgr333 = new System.Drawing.Point(us, ut);


            // Both tip lines start at the same base point.
            Line lngr2 = new Line(pgr111, pgr222, width, col, selcol);
			Line lngr3 = new Line(pgr111,pgr333,width,col,selcol);
			m_BaseArray.Add(lngr2);
			m_BaseArray.Add(lngr3);
            
        }

        //Zeichnen von Pfeilen
        public void PfeileZeichnen(int deltax, int deltay, int deltaz, int lnglinex, int lngliney, int lnglinez, int lngpf, double winpf, int width, Color col, Color selcol)
        {


            // Projects with zero rotation and zero offset, so only the view rotation applies.
            int ix = 0, iy = 0, ix1 = 0, iy1 = 0;

            UmrechnungKoord_von_GKS_in_2D(deltax, deltay, deltaz, 0, 0, 0,0,0,0, 0, ref ix, ref iy);
			UmrechnungKoord_von_GKS_in_2D(deltax+lnglinex, deltay+lngliney, deltaz+lnglinez, 0, 0, 0,0,0,0, 0, ref ix1, ref iy1);


            //Punktbestimmung für die Berechnung der Pfeile an der Verbindungslinie
			System.Drawing.Point E1 = new System.Drawing.Point(ix,iy);
			System.Drawing.Point E2 = new System.Drawing.Point(ix1,iy1);

            Line ln = new Line(E1, E2, width, col, selcol);
            m_BaseArray.Add(ln);


            // An lngpf of 0 or less draws the shaft without a head.
            if (lngpf > 0)
            {
                // theta points from the tip back toward the start, so the barbs open backward.
                // Example: E1 (0,0), E2 (100,0), lngpf 35 and winpf 40 give theta π and barbs at
                // 200° and 160°, ending at (68, -11) and (68, 11).
                double theta = System.Math.Atan2((double)(E1.Y - E2.Y), (double)(E1.X - E2.X));

                // Converts degrees to radians; each barb sits half the opening angle off the
                // shaft.
                double angle = (winpf) * 2 * System.Math.PI / 360;

                int p1X = (int)(lngpf * System.Math.Cos(theta + angle / 2));
                int p1Y = (int)(lngpf * System.Math.Sin(theta + angle / 2));
                System.Drawing.Point E3 = new System.Drawing.Point(ix1 + p1X, iy1 + p1Y);
                Line ln1 = new Line(E2, E3, width, col, selcol);
                m_BaseArray.Add(ln1);



                int p2X = (int)(lngpf * System.Math.Cos(theta - (angle / 2)));
                int p2Y = (int)(lngpf * System.Math.Sin(theta - (angle / 2)));
                System.Drawing.Point E4 = new System.Drawing.Point(ix1 + p2X, iy1 + p2Y);
                Line ln2 = new Line(E2, E4, width, col, selcol);
                m_BaseArray.Add(ln2);
            }
        }//Ende Pfeilzeichnen


        //Umrechnen aus dem 3D in 2D Bereich in Abhängigkeit der Ansichten
        public void UmrechnungKoord_von_GKS_in_2D(int gksx, int gksy, int gksz, int dltx, int dlty, int dltz, double rotx, double roty, double rotz, double win, ref int asonx, ref int asony)
        {
            //erste Translation
            double ausgpx1 = 0, ausgpy1 = 0, ausgpz1= 0;
            // Places the point: it is rotated by rotx, roty and rotz about the origin, then
            // shifted by dlt.
            Transformation3D(gksx, gksy,gksz,  dltx, dlty, dltz, rotx,roty,rotz, ref ausgpx1, ref ausgpy1,ref ausgpz1);

            //Achsen neudefinieren in Abhängigkeit des Graphsichtwinkels
            double ausgpKX = 0, ausgpKY = 0, ausgpKZ = 0;
            // nakzx, nakzy and nawz are the view rotation about x, y and z, in degrees.
            double nakzx=0, nakzy=0, nakzz=0;
            double nawx = 0, nawy = 0, nawz = 0;
            // Example, ANSICHT_VORNE: turning -90° about x maps (x, y, z) to (x, z, -y), so (100,
            // 50, 200) lands at screen (100, 200). ANSICHT_RECHTS first turns -90° about z and
            // yields screen (y, z). GRUNDRISS keeps (x, y).
            switch (m_ansicht)
            {
                case AnsichtTyp.ANSICHT_VORNE:
                    nakzx = -90; break;
                case AnsichtTyp.ANSICHT_RECHTS:
                    nawz = -90;
                    nakzx = -90;
                    break;
                case AnsichtTyp.ANSICHT_LINKS:
                    nawz = 90;
                    nakzx = -90;
                    break;
                case AnsichtTyp.ANSICHT_HINTEN:
                    nawz = 180;
                    nakzx = -90;
                    break;
                case AnsichtTyp.ANSICHT_GRUNDRISS:
                    break;
                // The four oblique views share a -70° tilt about x and differ only in the turn
                // about z: 45, -45, 135 or 225.
                case AnsichtTyp.ANSICHT_LINKS_VORNE:
                    nakzx = -70;
                    nakzy = 0;
                    nawz = 45;
                    break;
                case AnsichtTyp.ANSICHT_RECHTS_VORNE:
                    nakzx = -70;
                    nakzy = 0;
                    nawz = -45;
                    break;
                case AnsichtTyp.ANSICHT_LINKS_HINTEN:
                    nakzx = -70;
                   
                    nakzy = 0;
                    nawz = 135;
                    break;
                case AnsichtTyp.ANSICHT_RECHTS_HINTEN:
                    nakzx = -70;
                    nakzy = 0;
                    nawz = 225;
                    break;
                // Any other view leaves all angles at 0, which matches the plan view.
                default:
                        break;
            }//switch             


            // The placed point is truncated to int before the view rotation.
            Transformation3D1((int)ausgpx1,(int)ausgpy1,(int)ausgpz1,0,0,0,nakzx,nakzy,nawz,ref ausgpKX,ref ausgpKY, ref ausgpKZ);

            //ausgabe Punkt x und Punkt y
            asonx = (int)ausgpKX;
            // The rotated z is dropped, so this is a parallel projection onto x and y, truncated
            // toward zero.
            asony = (int)ausgpKY;
        }//Umrechnung


        //Transformationsmatrix 1
        public void Transformation3D(int gksx, int gksy, int gksz, int dltx, int dlty, int dltz, double rotx, double roty,double rotz, ref double gksoutx, ref double gksouty, ref double gksoutz)
        {
            //Verschiebung der Achsen um die x-achse
            double erseingx = gksx * 1 + gksy * 0 + gksz * 0;
            // The rotations run in the order x, then y, then z. For combined angles a different
            // order gives a different point, as Transformation3D1 (z, x, y) shows.
            double erseingy = gksx * 0 + gksy * System.Math.Cos(rotx * 2 * System.Math.PI / 360) + gksz * -System.Math.Sin(rotx * 2 * System.Math.PI / 360);
            double erseingz = gksx * 0 + gksy * System.Math.Sin(rotx * 2 * System.Math.PI / 360) + gksz * System.Math.Cos(rotx * 2 * System.Math.PI / 360);

            //Verschiebung der Achsen um die y-achse
            double zweieingx = erseingx * System.Math.Cos(roty*2*System.Math.PI /360) + erseingy * 0 + erseingz * System.Math.Sin(roty * 2 * System.Math.PI / 360);
            // The rotation about y acts on the point already turned about x.
            double zweieingy = erseingx * 0 + erseingy* 1 + erseingz * 0;
            double zweieingz = erseingx * -System.Math.Sin(roty*2*System.Math.PI /360) + erseingy * 0 + erseingz * System.Math.Cos(roty * 2 * System.Math.PI / 360);

            //Verschiebung der Achsen um die z-achse
            double dreieingx = zweieingx * System.Math.Cos(rotz * 2 * System.Math.PI / 360) + zweieingy * -System.Math.Sin(rotz * 2 * System.Math.PI / 360) + zweieingz * 0;
            // The rotation about z comes last; for example, rotz 90 turns (1, 0, 0) into (0, 1,
            // 0).
            double dreieingy = zweieingx * System.Math.Sin(rotz * 2 * System.Math.PI / 360) + zweieingy * System.Math.Cos(rotz * 2 * System.Math.PI / 360) + zweieingz * 0;
            double dreieingz = zweieingx * 0 + zweieingy * 0 + zweieingz * 1;

            // The shift is added after all rotations, so dlt itself is never rotated.
            gksoutx = dreieingx + dltx;
            gksouty = dreieingy + dlty;
            gksoutz = dreieingz + dltz;

        }//Transformation3D

        //Wie Transformation3D nur mit anderer Reihenfolge der Drehungen
        public void Transformation3D1(int gksx, int gksy, int gksz, int dltx, int dlty, int dltz, double rotx, double roty, double rotz, ref double gksoutx, ref double gksouty, ref double gksoutz)
        {
            //Verschiebung der Achsen um die z-achse
            double erseingx = gksx * System.Math.Cos(rotz*2*System.Math.PI /360) + gksy * -System.Math.Sin(rotz * 2 * System.Math.PI / 360) + gksz * 0;
            // Here z turns first, then x, then y, so a view turns the scene about the vertical and
            // then tilts it.
            double erseingy = gksx * System.Math.Sin(rotz*2*System.Math.PI /360) + gksy * System.Math.Cos(rotz * 2 * System.Math.PI / 360) + gksz * 0;
            double erseingz = gksx * 0 + gksy * 0 + gksz * 1;

            //Verschiebung der Achsen um die x-achse
            double zweieingx = erseingx * 1 + erseingy * 0 + erseingz * 0;
            // The rotation about x acts on the point already turned about z.
            double zweieingy = erseingx * 0 + erseingy* System.Math.Cos(rotx*2*System.Math.PI /360) + erseingz *-System.Math.Sin(rotx*2*System.Math.PI /360);
            double zweieingz = erseingx * 0 + erseingy * System.Math.Sin(rotx*2*System.Math.PI /360) + erseingz * System.Math.Cos(rotx * 2 * System.Math.PI / 360);

            //Verschiebung der Achsen um die y-achse
            double dreieingx = zweieingx * System.Math.Cos(roty * 2 * System.Math.PI / 360) + zweieingy * 0 + zweieingz * System.Math.Sin(roty * 2 * System.Math.PI / 360);
            // The rotation about y comes last. nakzy is 0 in every view of
            // UmrechnungKoord_von_GKS_in_2D, so this step leaves points unchanged there.
            double dreieingy = zweieingx * 0 + zweieingy * 1 + zweieingz * 0;
            double dreieingz = zweieingx * -System.Math.Sin(roty * 2 * System.Math.PI / 360) + zweieingy * 0 + zweieingz * System.Math.Cos(roty * 2 * System.Math.PI / 360);

            // The projection calls this with zero offsets.
            gksoutx = dreieingx + dltx;
            gksouty = dreieingy + dlty;
            gksoutz = dreieingz + dltz;

        }//Transformation3d1

        /// <summary>
        /// Sets m_rectDoc to the union of all elements' bounding rectangles plus a margin; with no
        /// elements it uses the square from 0 to 1000.
        /// </summary>
        public void RecalcRectDoc()
        {
            System.Drawing.Point min = new System.Drawing.Point(0, 0);
            System.Drawing.Point max = new System.Drawing.Point(1000, 1000);
            System.Drawing.Rectangle rc;

            if (m_BaseArray.Count > 0)
            {
                // The first element's rectangle seeds min and max, so the union does not include
                // the origin.
                rc = Rectangle.Empty;
                ((CBase)m_BaseArray[0]).GetBoundingRect(ref rc);

                min = new System.Drawing.Point(rc.X, rc.Y);
                max = new System.Drawing.Point(rc.X + rc.Width, rc.Y + rc.Height);

                // Widens min and max with each further element's rectangle.
                for (int i = 1; i < m_BaseArray.Count; i++)
                {
                    ((CBase)m_BaseArray[i]).GetBoundingRect(ref rc);

                    if (rc.X < min.X)
                        min.X = rc.X;
                    if (rc.X + rc.Width > max.X)
                        max.X = rc.X + rc.Width;

                    if (rc.Y < min.Y)
                        min.Y = rc.Y;
                    if (rc.Y + rc.Height > max.Y)
                        max.Y = rc.Y + rc.Height;
                }
            };

            // m_rectDoc is not declared here and comes from the base type.
            m_rectDoc.X = min.X;
            m_rectDoc.Y = min.Y;
            m_rectDoc.Width  = max.X - min.X;
            m_rectDoc.Height = max.Y - min.Y;
            // The margin is a tenth of the smaller side, added on every side. Example: an 800×500
            // extent gives dd 50 and a 900×600 rectangle; an empty array gives dd 100 and
            // 1200×1200 from (-100, -100).
            int dd=System.Math.Min(m_rectDoc.Width/10 , m_rectDoc.Height/10 );
            m_rectDoc.Inflate(dd, dd);   // einen Schritt groesser als Dokument
        }
    }
}
