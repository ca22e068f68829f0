' Draws one facade field from FassadeDB.E onto the shared oGrafik surface. The field's four
' document-space corners are scaled and flipped into PictureBox pixels, and its ElementTyp string
' then chooses which fills and lines to paint. Window and door types are built as nested insets
' painted from the outside in, so each later fill covers the centre of the one before and leaves a
' ring. Outlines and opening marks come after the fills so no fill hides them. Frame strips are
' then added along each edge whose ElementU, ElementO, ElementL or ElementR equals -2. Brushes,
' pens, offsets and scale values are all read from class fields, not parameters.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' y is the index of the field in FassadeDB.E. brfeld fills the innermost area of glass and
    ''' window types, so the caller picks the pane colour per call.
    ''' </summary>
    Private Sub zeichneFeld(ByVal y As Integer, ByVal brfeld As SolidBrush)
        ' The CType below raises InvalidCastException if element y is not a Feld. If element y is
        ' Nothing, oFeld becomes Nothing and the first Pkt access fails.
        Dim oFeld As New Feld
        ' The inward offsets below treat corner 0 as lower left, 1 as lower right, 2 as upper
        ' right and 3 as upper left on screen. Every inset and mark relies on this order.
        Dim aktX(3) As Integer
        Dim aktY(3) As Integer
        Dim xMitte As Integer
        Dim yMitte As Integer
        ' Holds the current inset for the ring being painted. It is reset before each use, and
        ' because it is an Integer, any fractional inset is rounded when assigned.
        Dim drwoffsetFeld As Integer
        Dim d5 As New drwElement

        ' Zeichenmethode für Flächenelemente


        oFeld = CType(FassadeDB.E(y), Feld)

        ' Umrechnung vom Dokumentkoordinatensystem (reele Werte) in Drucksystem 
        For i As Integer = 0 To 3
            ' Example: with rahmenl 20, drwFactor 2 and Pkt(0).x 10, aktX(0) is 20 + 20 = 40. A
            ' fractional product is rounded when stored in the Integer array.
            aktX(i) = rahmenl + drwFactor * oFeld.Pkt(i).x
            ' Document y grows upward but screen y grows downward, so the value is subtracted from
            ' the box height. Example: height 500, rahmenu 20, drwFactor 2, Pkt(0).y 5 gives 500 -
            ' 20 - 10 = 470.
            aktY(i) = PictureBox1.Height - rahmenu - drwFactor * oFeld.Pkt(i).y
            d5.Pkt(i).x = aktX(i)
            d5.Pkt(i).y = aktY(i)

        Next

        ' Berechung Mittelpunkt
        xMitte = aktX(0) + ((aktX(1) - aktX(0)) / 2)
        ' Only corners 0, 1 and 3 enter these midpoints, so they assume a rectangle-like field.
        ' The halves are computed as Double and rounded on assignment: aktX(0) 100 and aktX(1) 205
        ' give 152.5, stored as 152 because halves round to even.
        yMitte = aktY(0) - ((aktY(0) - aktY(3)) / 2)

        ' Zeichnung Element

        If oFeld.ElementTyp = "E_X" Then
            ' Füllung Durchgänge und geöffnete Türen mit hellstem Ausbaugrau
            Dim PntElement(3) As PointF
            ' Every fill is inset by drwaktoffsetfeld on all sides. This leaves a margin strip
            ' along each edge that the frame sections at the end may paint.
            PntElement(0) = New PointF(aktX(0) + drwaktoffsetfeld, aktY(0) - drwaktoffsetfeld)
            PntElement(1) = New PointF(aktX(1) - drwaktoffsetfeld, aktY(1) - drwaktoffsetfeld)
            PntElement(2) = New PointF(aktX(2) - drwaktoffsetfeld, aktY(2) + drwaktoffsetfeld)
            PntElement(3) = New PointF(aktX(3) + drwaktoffsetfeld, aktY(3) + drwaktoffsetfeld)
            oGrafik.FillPolygon(Brw, PntElement, FillMode.Winding)
        End If

        ' Unlike E_X and E_PA, glass uses the caller's brush, so the same geometry can appear in
        ' different colours.
        If oFeld.ElementTyp = "E_GL" Then
            ' Füllung geschlossene Türen mit Satz- bzw. Ausbaugrau
            Dim PntElement(3) As PointF

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwaktoffsetfeld, aktY(0) - drwaktoffsetfeld)
            PntElement(1) = New PointF(aktX(1) - drwaktoffsetfeld, aktY(1) - drwaktoffsetfeld)
            PntElement(2) = New PointF(aktX(2) - drwaktoffsetfeld, aktY(2) + drwaktoffsetfeld)
            PntElement(3) = New PointF(aktX(3) + drwaktoffsetfeld, aktY(3) + drwaktoffsetfeld)

            ' Ausnützung .Net-Framework Funktion
            oGrafik.FillPolygon(brfeld, PntElement, FillMode.Winding)
        End If
        ' Parapets always use BrF, whatever brush the caller passes in.
        If oFeld.ElementTyp = "E_PA" Then
            ' Füllung Parapett mit Satzgrau
            Dim PntElement(3) As PointF

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwaktoffsetfeld, aktY(0) - drwaktoffsetfeld)
            PntElement(1) = New PointF(aktX(1) - drwaktoffsetfeld, aktY(1) - drwaktoffsetfeld)
            PntElement(2) = New PointF(aktX(2) - drwaktoffsetfeld, aktY(2) + drwaktoffsetfeld)
            ' Ausnützung .Net-Framework Funktion
            PntElement(3) = New PointF(aktX(3) + drwaktoffsetfeld, aktY(3) + drwaktoffsetfeld)

            oGrafik.FillPolygon(BrF, PntElement, FillMode.Winding)
        End If
        ' Füllung geschlossene Flügel mit Satz- bzw. Ausbaugrau und Flügel und Bänder
        If oFeld.ElementTyp = "E_FR" Or oFeld.ElementTyp = "E_FL" Or oFeld.ElementTyp = "E_FK" Or oFeld.ElementTyp = "E_FS" Then
            ' Falz
            drwoffsetFeld = drwaktoffsetfeld

            ' Three fills of shrinking size are painted over each other. Example with offset 4,
            ' drwBreiteV 2 and fugeV 1: a BrF band from inset 4 to 8, a Brw band from 8 to 9, and
            ' brfeld inside 9.
            Dim PntElement(3) As PointF

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld)
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld)
            PntElement(2) = New PointF(aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            ' Füllung mit Satzgrau
            oGrafik.FillPolygon(BrF, PntElement, FillMode.Winding)
            ' Füllung mit Ausbaugrau=Eliminierung Falz
            drwoffsetFeld = drwaktoffsetfeld + 2 * drwBreiteV

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld)
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld)
            PntElement(2) = New PointF(aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            ' The fill order must stay outer to inner, because each FillPolygon overwrites the
            ' centre of the previous one.
            oGrafik.FillPolygon(Brw, PntElement, FillMode.Winding)
            ' Füllung mit übergebenem Brush =Eliminierung Band, gebildet aus Satzgrau und Sprosse bzw. Ausbaugrau und Sprosse)

            drwoffsetFeld = drwaktoffsetfeld + 2 * drwBreiteV + fugeV

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld)
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld)
            PntElement(2) = New PointF(aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            ' This innermost area is the only part of the leaf that changes with brfeld.
            oGrafik.FillPolygon(brfeld, PntElement, FillMode.Winding)
            ' Zeichnung Umrisse 
            drwoffsetFeld = drwaktoffsetfeld + (drwBreiteV / 2)
            ' The first outline runs through the middle of the BrF band. The half width is rounded
            ' on assignment: offset 4 with drwBreiteV 3 gives 5.5, which becomes 6, while
            ' drwBreiteV 5 gives 6.5, which also becomes 6.
            oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld)
            ' The second outline lies exactly on the edge of the Brw fill. It is drawn after the
            ' fills, so it stays visible.
            drwoffsetFeld = drwaktoffsetfeld + (2 * drwBreiteV)
            oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld)
            ' Seitenansicht öffnen offen  ein Flügel
            If oFeld.ElementTyp = "E_FR" Then
                ' E_FR draws two lines from the right-hand inner corners to the middle of the left
                ' inner edge, forming a triangle that points left. The legs start at the inner
                ' outline because drwoffsetFeld still holds offset + 2 * drwBreiteV.
                oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld, aktX(0) + drwoffsetFeld, yMitte)
                oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, yMitte, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            End If
            If oFeld.ElementTyp = "E_FL" Then
                ' E_FL mirrors E_FR, with the apex in the middle of the right inner edge.
                oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld, aktX(1) - drwoffsetFeld, yMitte)
                oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, yMitte, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            End If
            If oFeld.ElementTyp = "E_FK" Then
                ' E_FK puts the apex at xMitte on the top inner edge, with legs from both lower
                ' corners.
                oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld, xMitte, aktY(3) + drwoffsetFeld)
                oGrafik.DrawLine(pnv, xMitte, aktY(3) + drwoffsetFeld, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld)
            End If
            If oFeld.ElementTyp = "E_FS" Then
                ' E_FS puts the apex at xMitte on the bottom inner edge, with legs from both upper
                ' corners.
                oGrafik.DrawLine(pnv, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld, xMitte, aktY(0) - drwoffsetFeld)
                oGrafik.DrawLine(pnv, xMitte, aktY(0) - drwoffsetFeld, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            End If

        End If
        ' Zeichnung Fassadenelement tiefer schalten bei Trennwand und Stürzen
        ' Füllung geschlossene Fenster mit Satz- bzw. Ausbaugrau und Flügel und Bänder
        If oFeld.ElementTyp = "E_TL" Or oFeld.ElementTyp = "E_TR" Then

            ' Falz
            drwoffsetFeld = drwaktoffsetfeld

            ' Corners 0 and 1 keep their unshifted y, so the BrF fill of these types reaches the
            ' field's bottom edge instead of stopping at the margin.
            Dim PntElement(3) As PointF

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0))
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1))
            PntElement(2) = New PointF(aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            ' Füllung mit Satzgrau
            oGrafik.FillPolygon(BrF, PntElement, FillMode.Winding)

            ' Füllung mit Ausbaugrau=Eliminierung Falz
            drwoffsetFeld = drwaktoffsetfeld + 3 * drwBreiteV

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV)
            ' Sides and top are inset by offset + 3 * drwBreiteV, but the bottom only by offset +
            ' 2 * drwBreiteV. Example with offset 4 and drwBreiteV 2: 10 at sides and top, 8 at
            ' the bottom.
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV)
            PntElement(2) = New PointF(aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            ' As with the sash types, Brw forms a thin ring and the brfeld fill that follows
            ' covers its centre.
            oGrafik.FillPolygon(Brw, PntElement, FillMode.Winding)
            ' Füllung mit übergebenem Brush =Eliminierung Band, gebildet aus Satzgrau und Sprosse bzw. Ausbaugrau und Sprosse)
            drwoffsetFeld = drwaktoffsetfeld + 3 * drwBreiteV + fugeV

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV)
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV)
            PntElement(2) = New PointF(aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.FillPolygon(brfeld, PntElement, FillMode.Winding)

            ' Zeichnung Umrisse 
            drwoffsetFeld = drwaktoffsetfeld + (drwBreiteV / 2)
            ' The outer outline also runs along the true bottom edge, matching the un-inset first
            ' fill.
            oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0), aktX(1) - drwoffsetFeld, aktY(1))
            oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1), aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld, aktX(0) + drwoffsetFeld, aktY(0))
            drwoffsetFeld = drwaktoffsetfeld + (3 * drwBreiteV)
            ' The inner outline follows the edge of the Brw fill exactly, including its shallower
            ' bottom inset.
            oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV)
            oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV)
            ' Seitenansicht öffnen offen  ein Flügel
            If oFeld.ElementTyp = "E_TL" Then
                ' E_TL points its triangle right, with legs from the left inner corners to the
                ' middle of the right inner edge.
                oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV, aktX(1) - drwoffsetFeld, yMitte)
                oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, yMitte, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            End If
            If oFeld.ElementTyp = "E_TR" Then
                ' E_TR points its triangle left, mirroring E_TL.
                oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV, aktX(0) + drwoffsetFeld, yMitte)
                oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, yMitte, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            End If
        End If

        ' Füllung geschlossene zweiflügelige Fenster mit Satz- bzw. Ausbaugrau und Flügel und Bänder
        If oFeld.ElementTyp = "E_T2" Then
            ' Falz
            drwoffsetFeld = drwaktoffsetfeld

            ' Same ring scheme as E_TL and E_TR, but the inner fills are split at xMitte into two
            ' leaves.
            Dim PntElement(3) As PointF

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0))
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1))
            PntElement(2) = New PointF(aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            ' Füllung mit Satzgrau
            oGrafik.FillPolygon(BrF, PntElement, FillMode.Winding)

            ' Füllung mit Ausbaugrau=Eliminierung Falz
            drwoffsetFeld = drwaktoffsetfeld + 3 * drwBreiteV

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV)
            ' The left leaf ends at xMitte - drwoffsetFeld + drwBreiteV. Example with offset 4 and
            ' drwBreiteV 2: drwoffsetFeld 10 puts its edge at xMitte - 8, and the right leaf
            ' starts at xMitte + 8, leaving a 16-pixel BrF post.
            PntElement(1) = New PointF(xMitte - drwoffsetFeld + drwBreiteV, aktY(1) - drwoffsetFeld + drwBreiteV)
            PntElement(2) = New PointF(xMitte - drwoffsetFeld + drwBreiteV, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.FillPolygon(Brw, PntElement, FillMode.Winding)

            ' Right leaf, mirrored about xMitte.
            PntElement(0) = New PointF(xMitte + drwoffsetFeld - drwBreiteV, aktY(0) - drwoffsetFeld + drwBreiteV)
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV)
            PntElement(2) = New PointF(aktX(1) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(xMitte + drwoffsetFeld - drwBreiteV, aktY(3) + drwoffsetFeld)
            oGrafik.FillPolygon(Brw, PntElement, FillMode.Winding)

            ' Füllung mit übergebenem Brush =Eliminierung Band, gebildet aus Satzgrau und Sprosse bzw. Ausbaugrau und Sprosse)
            drwoffsetFeld = drwaktoffsetfeld + 3 * drwBreiteV + fugeV

            ' Punkte Füllelement mit festem Offset

            PntElement(0) = New PointF(aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV)
            ' With fugeV added, the leaf edges move a further fugeV away from the centre, so a Brw
            ' seam of that width stays visible around each pane.
            PntElement(1) = New PointF(xMitte - drwoffsetFeld + drwBreiteV, aktY(1) - drwoffsetFeld + drwBreiteV)
            PntElement(2) = New PointF(xMitte - drwoffsetFeld + drwBreiteV, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.FillPolygon(brfeld, PntElement, FillMode.Winding)

            PntElement(0) = New PointF(xMitte + drwoffsetFeld - drwBreiteV, aktY(0) - drwoffsetFeld + drwBreiteV)
            PntElement(1) = New PointF(aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV)
            PntElement(2) = New PointF(aktX(1) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            PntElement(3) = New PointF(xMitte + drwoffsetFeld - drwBreiteV, aktY(3) + drwoffsetFeld)
            oGrafik.FillPolygon(brfeld, PntElement, FillMode.Winding)

            ' Zeichnung Umrisse 
            drwoffsetFeld = drwaktoffsetfeld + (drwBreiteV / 2)
            oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0), aktX(1) - drwoffsetFeld, aktY(1))
            oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1), aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld, aktX(0) + drwoffsetFeld, aktY(0))
            ' The centre line runs from the field's bottom edge up to the top outer outline, which
            ' sits at offset + drwBreiteV / 2.
            oGrafik.DrawLine(pnv, xMitte, aktY(1), xMitte, aktY(2) + drwoffsetFeld)
            drwoffsetFeld = drwaktoffsetfeld + (3 * drwBreiteV)
            ' The next four lines outline the left leaf along the same edges as its Brw fill.
            oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV, xMitte - drwoffsetFeld + drwBreiteV, aktY(1) - drwoffsetFeld + drwBreiteV)
            oGrafik.DrawLine(pnv, xMitte - drwoffsetFeld + drwBreiteV, aktY(1) - drwoffsetFeld + drwBreiteV, xMitte - drwoffsetFeld + drwBreiteV, aktY(2) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, xMitte - drwoffsetFeld + drwBreiteV, aktY(2) + drwoffsetFeld, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV)
            ' The next four lines outline the right leaf.
            oGrafik.DrawLine(pnv, xMitte + drwoffsetFeld - drwBreiteV, aktY(0) - drwoffsetFeld + drwBreiteV, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV)
            oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld, xMitte + drwoffsetFeld - drwBreiteV, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, xMitte + drwoffsetFeld - drwBreiteV, aktY(3) + drwoffsetFeld, xMitte + drwoffsetFeld - drwBreiteV, aktY(0) - drwoffsetFeld + drwBreiteV)

            ' Seitenansicht öffnen Flügel offen
            oGrafik.DrawLine(pnv, aktX(0) + drwoffsetFeld, aktY(0) - drwoffsetFeld + drwBreiteV, xMitte - drwoffsetFeld + drwBreiteV, yMitte)
            ' Both leaves get a triangle whose apex lies on the leaf's inner edge at yMitte, so
            ' the two marks point toward the centre post.
            oGrafik.DrawLine(pnv, xMitte - drwoffsetFeld + drwBreiteV, yMitte, aktX(3) + drwoffsetFeld, aktY(3) + drwoffsetFeld)
            oGrafik.DrawLine(pnv, aktX(1) - drwoffsetFeld, aktY(1) - drwoffsetFeld + drwBreiteV, xMitte + drwoffsetFeld - drwBreiteV, yMitte)
            oGrafik.DrawLine(pnv, xMitte + drwoffsetFeld - drwBreiteV, yMitte, aktX(2) - drwoffsetFeld, aktY(2) + drwoffsetFeld)

        End If
        ' Farbvariierung bei Glas und Parapett
        If oFeld.ElementTyp = "E_GL" Or oFeld.ElementTyp = "E_PA" Then
            ' BrRand is a class field, not a local, so it is kept between calls. A type matched by
            ' none of these three checks keeps the brush from the previous call.
            BrRand = brfeld
        End If
        If oFeld.ElementTyp = "E_FR" Or oFeld.ElementTyp = "E_FL" Or oFeld.ElementTyp = "E_FK" Or oFeld.ElementTyp = "E_FS" Then
            BrRand = BrF
        End If
        ' Glazed door types use BrF for their frame strips, the same as the sash types.
        If oFeld.ElementTyp = "E_TL" Or oFeld.ElementTyp = "E_TR" Or oFeld.ElementTyp = "E_T2" Then
            BrRand = BrF
        End If
        ' Fassadenelement bei Durchgang und Schiebetür ohne Kennzeichnung der Rahmenabschnitte oben und unten
        ' bzw. links und rechts
        If oFeld.ElementTyp <> "E_X" Then
            ' U unterer Rahmenabschnitt 
            ' R rechter Rahmenabschnitt
            ' O oberer Rahmenabschnitt
            ' Ermittlung von Eigenschaften des Feldes

            If (oFeld.ElementU = -2) Then
                ' The bottom strip fills the margin left by the inset fills. Example with bottom
                ' edge at y 470 and offset 4: the strip spans y 466 to 470, between the inset x
                ' positions.
                Dim PntElement(3) As PointF
                PntElement(0) = New PointF(aktX(0) + drwaktoffsetfeld, aktY(0))
                PntElement(1) = New PointF(aktX(1) - drwaktoffsetfeld, aktY(1))
                PntElement(2) = New PointF(aktX(1) - drwaktoffsetfeld, aktY(1) - drwaktoffsetfeld)
                PntElement(3) = New PointF(aktX(0) + drwaktoffsetfeld, aktY(0) - drwaktoffsetfeld)
                ' Zeichnung unterer Rahmenabschnitt

                If oFeld.ElementTyp = "E_TL" Or oFeld.ElementTyp = "E_TR" Or oFeld.ElementTyp = "E_T2" Then
                Else
                    ' E_TL, E_TR and E_T2 skip this fill because their BrF fill already reaches
                    ' the bottom edge. The edge line below is still drawn.
                    oGrafik.FillPolygon(BrRand, PntElement, FillMode.Winding)
                End If

                oGrafik.DrawLine(pnv, aktX(0) + drwaktoffsetfeld, aktY(0), aktX(1) - drwaktoffsetfeld, aktY(1))

            End If
            ' Top strip, built the same way from corners 3 and 2.
            If (oFeld.ElementO = -2) Then
                Dim PntElement(3) As PointF
                PntElement(0) = New PointF(aktX(3) + drwaktoffsetfeld, aktY(3) + drwaktoffsetfeld)
                PntElement(1) = New PointF(aktX(2) - drwaktoffsetfeld, aktY(2) + drwaktoffsetfeld)
                PntElement(2) = New PointF(aktX(2) - drwaktoffsetfeld, aktY(2))
                PntElement(3) = New PointF(aktX(3) + drwaktoffsetfeld, aktY(3))
                ' Zeichnung oberer Rahmenabschnitt

                oGrafik.FillPolygon(BrRand, PntElement, FillMode.Winding)
                oGrafik.DrawLine(pnv, aktX(3) + drwaktoffsetfeld, aktY(3), aktX(2) - drwaktoffsetfeld, aktY(2))
            End If
            ' Left strip. Like the other edges, it is drawn only when the value is exactly -2.
            If (oFeld.ElementL = -2) Then
                If oFeld.ElementTyp = "E_TL" Or oFeld.ElementTyp = "E_TR" Or oFeld.ElementTyp = "E_T2" Then
                    ' This shifts the stored corner down so the strip's lower end falls on the
                    ' bottom edge, matching the un-inset fill. Example: 470 + 4 = 474, and 474 - 4
                    ' = 470. The change is made in place, so it must stay after every earlier use
                    ' of aktY(0).
                    aktY(0) = aktY(0) + drwaktoffsetfeld
                End If
                Dim PntElement(3) As PointF
                ' The strip is drwaktoffsetfeld wide, from the outer edge inward.
                PntElement(0) = New PointF(aktX(0), aktY(0) - drwaktoffsetfeld)
                PntElement(1) = New PointF(aktX(0) + drwaktoffsetfeld, aktY(0) - drwaktoffsetfeld)
                PntElement(2) = New PointF(aktX(0) + drwaktoffsetfeld, aktY(3) + drwaktoffsetfeld)
                PntElement(3) = New PointF(aktX(0), aktY(3) + drwaktoffsetfeld)
                ' Zeichnung linker Rahmenabschnitt

                oGrafik.FillPolygon(BrRand, PntElement, FillMode.Winding)
                ' The line follows the field's outer left edge over the strip's height.
                oGrafik.DrawLine(pnv, aktX(0), aktY(0) - drwaktoffsetfeld, aktX(0), aktY(3) + drwaktoffsetfeld)

            End If
            If (oFeld.ElementR = -2) Then
                If oFeld.ElementTyp = "E_TL" Or oFeld.ElementTyp = "E_TR" Or oFeld.ElementTyp = "E_T2" Then
                    ' Same shift for the right side. The bottom-strip block has already used
                    ' aktY(1), so it must stay before this block.
                    aktY(1) = aktY(1) + drwaktoffsetfeld
                End If
                Dim PntElement(3) As PointF
                ' Right strip, drwaktoffsetfeld wide inside the right edge.
                PntElement(0) = New PointF(aktX(1) - drwaktoffsetfeld, aktY(1) - drwaktoffsetfeld)
                PntElement(1) = New PointF(aktX(1), aktY(1) - drwaktoffsetfeld)
                PntElement(2) = New PointF(aktX(1), aktY(2) + drwaktoffsetfeld)
                PntElement(3) = New PointF(aktX(2) - drwaktoffsetfeld, aktY(2) + drwaktoffsetfeld)
                ' Zeichnung rechter Rahmenabschnitt

                oGrafik.FillPolygon(BrRand, PntElement, FillMode.Winding)
                oGrafik.DrawLine(pnv, aktX(1), aktY(1) - drwaktoffsetfeld, aktX(1), aktY(2) + drwaktoffsetfeld)

            End If
        End If

    End Sub


End Class
