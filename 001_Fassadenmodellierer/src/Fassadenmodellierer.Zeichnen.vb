' Draws the facade model onto PictureBox1 through oGrafik and updates the current selection used
' for highlighting. Model coordinates become screen coordinates the same way everywhere: x maps to
' rahmenl + drwFactor*x, and y maps to PictureBox1.Height - rahmenu - drwFactor*y, so the model's
' y axis points upward on screen. Zeichne sets drwFactor, the margins, the bar width drwBreiteV,
' the gap fugeV and drwaktoffsetfeld before calling the per-item routines. The per-item routines
' read those fields, so they only produce correct output after Zeichne has set them. aktDrwKat
' fills drwAktElements, which the next Zeichne call paints over with the highlight brush.
Option Strict Off
Option Explicit On 

Partial Public Class Fassadenmodellierer
	Inherits System.Windows.Forms.Form

#Region "Drawing"

    ''' <summary>
    ''' Writes the 1-based field number (index y plus one) centred in field y of FassadeDB.E.
    ''' </summary>
    Public Sub zeichneFeldNr(ByVal y As Integer, ByVal br As SolidBrush)
        Dim f As New Feld
        Dim x(3), ya(3) As Integer
        Dim i As Integer
        Dim FEK As New StringFormat
        Dim xkoord, ykoord As Integer
        f = Me.FassadeDB.E.Item(y)
        i = 0
        Do Until i > 3
            x(i) = rahmenl + (drwFactor * f.Pkt(i).x)
            ya(i) = Me.PictureBox1.Height - rahmenu - (drwFactor * f.Pkt(i).y)
            i += 1
        Loop
        ' The centre lies halfway between corners 0 and 1 horizontally and between corners 0 and 3
        ' vertically. For example, x(0)=40 and x(1)=140 give xkoord=90. The halves become Integers
        ' by rounding because Option Strict is Off.
        xkoord = x(0) + (x(1) - x(0)) / 2
        ykoord = ya(0) - (ya(0) - ya(3)) / 2
        FEK.Alignment = StringAlignment.Center
        FEK.LineAlignment = StringAlignment.Center
        Me.oGrafik.DrawString(CStr(y + 1), Me.Font, br, xkoord, ykoord, FEK)
        FEK.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the field's vertical size GroesseV with two decimals just inside the left edge of
    ''' field y. Fields of type "E_X" get no label.
    ''' </summary>
    Public Sub zeichneVDim(ByVal y As Integer, ByVal br As SolidBrush)
        Dim f As New Feld
        Dim x(3), ya(3) As Integer
        Dim i As Integer
        Dim FEK As New StringFormat
        Dim xkoord, ykoord As Integer
        f = Me.FassadeDB.E.Item(y)
        i = 0
        Do Until i > 3
            x(i) = rahmenl + (drwFactor * f.Pkt(i).x)
            ya(i) = Me.PictureBox1.Height - rahmenu - (drwFactor * f.Pkt(i).y)
            i += 1
        Loop
        xkoord = x(0) + (x(1) - x(0)) / 2
        ykoord = ya(0) - (ya(0) - ya(3)) / 2
        If f.ElementTyp = "E_X" Then
        Else
            FEK.FormatFlags = StringFormatFlags.DirectionRightToLeft
            FEK.Alignment = StringAlignment.Far
            FEK.LineAlignment = StringAlignment.Far
            ' With LineAlignment Far the text ends at ykoord, so the label sits just above the
            ' field's vertical middle. It is moved right by drwaktoffsetfeld plus 3 pixels so it
            ' clears the vertical bar.
            Me.oGrafik.DrawString(f.GroesseV.ToString("##0.00"), Me.font1, br, x(0) + Me.drwaktoffsetfeld + 3, ykoord, FEK)
        End If
        FEK.Dispose()
    End Sub

    ''' <summary>
    ''' Labels V element v as "Position.SubPosition", for example "3.1", at the point returned by
    ''' holedrwMitte.
    ''' </summary>
    Public Sub zeichneVNr(ByVal v As Integer, ByVal br As SolidBrush)
        Dim yy As Integer
        Dim pos As Punkt
        Dim V_Nr As New StringFormat
        Dim PositionsText As String
        Dim temp_V_Element As New Element
        temp_V_Element = Me.FassadeDB.V.Item(v)
        PositionsText = temp_V_Element.Position.ToString("##0") & "." & temp_V_Element.SubPosition.ToString("##0")
        pos = Me.holedrwMitte(v, "V")
        V_Nr.FormatFlags = StringFormatFlags.DirectionRightToLeft
        V_Nr.Alignment = StringAlignment.Center
        V_Nr.LineAlignment = StringAlignment.Far
        ' If the label lies within 3 pixels of a grid row from ylist, it moves down by
        ' 2*(drwaktoffsetfeld+fugeV), which is 12 pixels with the defaults 4 and 2. A second
        ' nearby row can move it again.
        For yy = 0 To Me.ylist.Count - 1
            If (Math.Abs(pos.y - ((PictureBox1.Height - rahmenu) - (drwFactor * ylist.Item(yy))))) < 3 Then
                pos.y = pos.y + (2 * (drwaktoffsetfeld + fugeV))
            End If
        Next yy
        Me.oGrafik.DrawString(PositionsText, Me.font1, br, pos.x - Me.drwaktoffsetfeld + fugeV - 1, pos.y, V_Nr)
        V_Nr.Dispose()

    End Sub

    ''' <summary>
    ''' Mirrors zeichneVNr for H elements. The label hangs below the anchor point because of Near
    ''' line alignment, and it is checked against the column positions in xlist instead of the rows.
    ''' </summary>
    Public Sub zeichneHNr(ByVal h As Integer, ByVal br As SolidBrush)
        Dim xx As Integer
        Dim pos As Punkt
        Dim HNr As New StringFormat
        Dim PositionsText As String
        Dim temp_H_Element As New Element
        temp_H_Element = Me.FassadeDB.H.Item(h)
        PositionsText = temp_H_Element.Position.ToString("##0") & "." & temp_H_Element.SubPosition.ToString("##0")
        pos = Me.holedrwMitte(h, "H")
        HNr.Alignment = StringAlignment.Center
        HNr.LineAlignment = StringAlignment.Near
        For xx = 0 To Me.xlist.Count - 1
            If (Math.Abs(pos.x - (Me.rahmenl + (drwFactor * xlist.Item(xx))))) < 3 Then
                pos.x = pos.x + (2 * (drwaktoffsetfeld + fugeV))
            End If
        Next xx
        ' The vertical shift drwaktoffsetfeld - fugeV + 1 is 3 pixels with the defaults, which
        ' places the text below the bar.
        Me.oGrafik.DrawString(PositionsText, Me.font1, br, pos.x, pos.y + Me.drwaktoffsetfeld - fugeV + 1, HNr)
        HNr.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the field's horizontal size GroesseH centred above the row of corners 0 and 1. "E_X"
    ''' fields again get no label.
    ''' </summary>
    Public Sub zeichneHDim(ByVal y As Integer, ByVal br As SolidBrush)
        Dim f As New Feld
        Dim x(3), ya(3) As Integer
        Dim i As Integer
        Dim FEK As New StringFormat
        Dim xkoord, ykoord As Integer
        f = Me.FassadeDB.E.Item(y)
        i = 0
        Do Until i > 3
            x(i) = rahmenl + (drwFactor * f.Pkt(i).x)
            ya(i) = Me.PictureBox1.Height - rahmenu - (drwFactor * f.Pkt(i).y)
            i += 1
        Loop
        xkoord = x(0) + (x(1) - x(0)) / 2
        ykoord = ya(0) - (ya(0) - ya(3)) / 2
        If f.ElementTyp = "E_X" Then
        Else
            FEK.Alignment = StringAlignment.Center
            FEK.LineAlignment = StringAlignment.Far
            ' With Far line alignment the text ends drwaktoffsetfeld-2 pixels above ya(1). That is
            ' 2 pixels with the default offset 4; in raster mode, where the offset is 1, the text
            ' instead reaches 1 pixel below.
            Me.oGrafik.DrawString(f.GroesseH.ToString("##0.00"), Me.font1, br, xkoord, ya(1) - (Me.drwaktoffsetfeld - 2), FEK)
        End If
        FEK.Dispose()
    End Sub

    ''' <summary>
    ''' Fills and outlines V element v as a four-corner polygon of width drwBreiteV, widened only in
    ''' x around its two endpoints. The ends are chosen by the facade type flags: type V extends the
    ''' bar by half a width past both ends, type H shortens it by half a width plus fugeV, and types
    ''' X/VH stop exactly at the endpoints.
    ''' </summary>
    Public Sub zeichneVElement(ByVal v As Integer, ByVal brx As SolidBrush)
        Dim x(3), ya(3) As Integer
        Dim i, j, k As Integer
        Dim drwele As New Element
        drwele = Me.FassadeDB.V.Item(v)
        ' Only Pkt(0) and Pkt(1) are converted; corners 2 and 3 are built from them below.
        i = 0
        Do Until i > 1
            x(i) = rahmenl + (drwFactor * drwele.Pkt(i).x)
            ya(i) = Me.PictureBox1.Height - rahmenu - (drwFactor * drwele.Pkt(i).y)
            i += 1
        Loop
        ' x(1) is rebuilt from the already shifted x(0), so the bottom edge uses point 0's x, and
        ' j/k keep point 1 for the top edge. With drwBreiteV=4, each end reaches 2 pixels past the
        ' endpoint.
        If Me.FTypV = True Or Me.FTypVopt = True Then
            j = x(1)
            k = ya(1)
            x(0) = x(0) - drwBreiteV / 2
            ya(0) = ya(0) + drwBreiteV / 2
            x(1) = x(0) + drwBreiteV
            ya(1) = ya(0)
            x(2) = j + drwBreiteV / 2
            ya(2) = k - drwBreiteV / 2
            x(3) = j - drwBreiteV / 2
            ya(3) = k - drwBreiteV / 2
        End If
        ' This branch has a minus sign where the one above has a plus, so the bar ends short of
        ' each endpoint instead of past it. Zeichne sets fugeV to 0 while drawing elements, so
        ' from there the shortening is only half a bar width.
        If Me.FTypH = True Or Me.FTypHopt = True Then
            j = x(1)
            k = ya(1)
            x(0) = x(0) - drwBreiteV / 2
            ya(0) = ya(0) - drwBreiteV / 2 - fugeV
            x(1) = x(0) + drwBreiteV
            ya(1) = ya(0)
            x(2) = j + drwBreiteV / 2
            ya(2) = k + drwBreiteV / 2 + fugeV
            x(3) = j - drwBreiteV / 2
            ya(3) = k + drwBreiteV / 2 + fugeV
        End If
        If Me.FTypX = True Or Me.FTypVH = True Then
            j = x(1)
            k = ya(1)
            x(0) = x(0) - drwBreiteV / 2
            ya(0) = ya(0)
            x(1) = x(0) + drwBreiteV
            ya(1) = ya(0)
            x(2) = j + drwBreiteV / 2
            ya(2) = k
            x(3) = j - drwBreiteV / 2
            ya(3) = k
        End If
        Dim p(3) As PointF
        p(0) = New PointF(x(0), ya(0))
        p(1) = New PointF(x(1), ya(1))
        p(2) = New PointF(x(2), ya(2))
        p(3) = New PointF(x(3), ya(3))
        ' The fill comes first so the pnv outline stays visible on top of it.
        Me.oGrafik.FillPolygon(brx, p, System.Drawing.Drawing2D.FillMode.Winding)
        Me.oGrafik.DrawLine(Me.pnv, x(0), ya(0), x(1), ya(1))
        Me.oGrafik.DrawLine(Me.pnv, x(1), ya(1), x(2), ya(2))
        Me.oGrafik.DrawLine(Me.pnv, x(2), ya(2), x(3), ya(3))
        Me.oGrafik.DrawLine(Me.pnv, x(3), ya(3), x(0), ya(0))
    End Sub

    ''' <summary>
    ''' Fills and outlines H element h the same way as zeichneVElement, with the width applied in y
    ''' and the length adjustment in x. Type V shortens H bars by half a width plus fugeV at each
    ''' end, so vertical bars run through. Type H extends them by half a width, and X/VH stop at the
    ''' endpoints.
    ''' </summary>
    Public Sub zeichneHElement(ByVal h As Integer, ByVal brx As SolidBrush)
        Dim x(3), ya(3) As Integer
        Dim i, j, k As Integer
        Dim drwele As New Element
        drwele = Me.FassadeDB.H.Item(h)
        i = 0
        Do Until i > 1
            x(i) = rahmenl + (drwFactor * drwele.Pkt(i).x)
            ya(i) = Me.PictureBox1.Height - rahmenu - (drwFactor * drwele.Pkt(i).y)
            i += 1
        Loop
        ' Both left corners use point 0's y and both right corners use point 1's y. The bar is
        ' therefore drawn as level even if its endpoints differ in height.
        If Me.FTypV = True Or Me.FTypVopt = True Then
            j = x(1)
            k = ya(1)
            x(0) = x(0) + drwBreiteV / 2 + fugeV
            ya(0) = ya(0) + drwBreiteV / 2
            x(1) = j - (drwBreiteV / 2 + fugeV)
            ya(1) = k + drwBreiteV / 2
            x(2) = j - (drwBreiteV / 2 + fugeV)
            ya(2) = k - drwBreiteV / 2
            x(3) = x(0)
            ya(3) = ya(0) - drwBreiteV
        End If
        If Me.FTypH = True Or Me.FTypHopt = True Then
            j = x(1)
            k = ya(1)
            x(0) = x(0) - drwBreiteV / 2
            ya(0) = ya(0) + drwBreiteV / 2
            x(1) = j + drwBreiteV / 2
            ya(1) = k + drwBreiteV / 2
            x(2) = j + drwBreiteV / 2
            ya(2) = k - drwBreiteV / 2
            x(3) = x(0)
            ya(3) = ya(0) - drwBreiteV
        End If
        If Me.FTypX = True Or Me.FTypVH = True Then
            j = x(1)
            k = ya(1)
            x(0) = x(0)
            ya(0) = ya(0) + drwBreiteV / 2
            x(1) = j
            ya(1) = k + drwBreiteV / 2
            x(2) = j
            ya(2) = k - drwBreiteV / 2
            x(3) = x(0)
            ya(3) = ya(0) - drwBreiteV
        End If
        Dim p(3) As PointF
        p(0) = New PointF(x(0), ya(0))
        p(1) = New PointF(x(1), ya(1))
        p(2) = New PointF(x(2), ya(2))
        p(3) = New PointF(x(3), ya(3))
        Me.oGrafik.FillPolygon(brx, p, System.Drawing.Drawing2D.FillMode.Winding)
        Me.oGrafik.DrawLine(Me.pnh, x(0), ya(0), x(1), ya(1))
        Me.oGrafik.DrawLine(Me.pnh, x(1), ya(1), x(2), ya(2))
        Me.oGrafik.DrawLine(Me.pnh, x(2), ya(2), x(3), ya(3))
        Me.oGrafik.DrawLine(Me.pnh, x(3), ya(3), x(0), ya(0))
    End Sub

	''' <summary>
	''' Redraws the whole facade temp1 from scratch. The order is: clear the canvas, fit the scale,
	''' draw the fields, draw the selection highlight, draw the V and H bars, draw the element
	''' labels, and finally refresh the PictureBox.
	''' </summary>
	Private Sub Zeichne(ByVal temp1 As Fassade)

        Dim tempx(3) As Integer
        Dim tempscFactorx As Double
        Dim tempscFactory As Double
        Dim tempy(3) As Integer
        Dim i, j, k, l, m As Integer
        Dim EPosFeld, EPosSpalte As Punkt
        Dim FEK As System.Drawing.StringFormat
        Dim tempFeld As New Feld
        EPosFeld = New Punkt
        EPosSpalte = New Punkt
        FEK = New System.Drawing.StringFormat
        Dim tmpDrwEl As drwElement
        Dim vEl, hEl As New Element
        oGrafik.Clear(Color.White)
        drwDB.Clear()
        ' The margins and bar sizes are reset on every call. Without this, the ScV branch below
        ' would enlarge the margins again on each redraw.
        rahmeno = 10
        rahmenl = 40
        rahmenr = 15
        rahmenu = 40
        drwBreiteV = 4
        fugeV = 2
        drwaktoffsetfeld = drwBreiteV / 2 + fugeV
        ' drwFactor is the smaller of the two axis scales, so the whole facade fits. For example,
        ' 600 free pixels over a width of 6 gives 100, and 300 pixels over a height of 4 gives 75,
        ' so 75 is used.
        tempscFactorx = (PictureBox1.Width - rahmenl - rahmenr) / temp1.f.GroesseH
        tempscFactory = (PictureBox1.Height - rahmeno - rahmenu) / temp1.f.GroesseV
        If tempscFactorx <= tempscFactory Then drwFactor = tempscFactorx
        If tempscFactorx > tempscFactory Then drwFactor = tempscFactory
        ' ScV mode reserves 0.05 model units extra in each direction, adds half of it
        ' (0.025*drwFactor) to every margin, and makes the bar 0.05 model units wide. With
        ' drwFactor=75 that is about 1.9 pixels of extra margin and a 3.75-unit bar width before
        ' conversion to the field's type.
        If Me.RadioButtonScV.Checked Then
            tempscFactorx = (PictureBox1.Width - rahmenl - rahmenr) / (temp1.f.GroesseH + 0.05)
            tempscFactory = (PictureBox1.Height - rahmeno - rahmenu) / (temp1.f.GroesseV + 0.05)
            If tempscFactorx <= tempscFactory Then drwFactor = tempscFactorx
            If tempscFactorx > tempscFactory Then drwFactor = tempscFactory
            rahmeno = rahmeno + (drwFactor * 0.025)
            rahmenl = rahmenl + (drwFactor * 0.025)
            rahmenr = rahmenr + (drwFactor * 0.025)
            rahmenu = rahmenu + (drwFactor * 0.025)
            drwBreiteV = drwFactor * 0.05
            drwBreiteV = drwBreiteV / 2
            drwBreiteV = drwBreiteV * 2
            drwaktoffsetfeld = drwBreiteV / 2 + fugeV
        End If
        ' Raster mode collapses the bars to their centre lines and removes the gap. Labels then
        ' sit 1 pixel from the grid.
        If Me.RadioButtonRaster.Checked Then
            drwBreiteV = 0
            fugeV = 0
            drwaktoffsetfeld = 1
        End If
        If Me.CheckBoxZS.Checked Then
            zeichneSpaltenNr()
            zeichneZeilenNr()
        End If
        Me.LabelProgress.Text = strProgressTextZeichneFelder
        Me.LabelProgress.Refresh()
        ' Each field is painted, and its four screen corners are stored in drwDB together with its
        ' index k in E.
        For k = 0 To temp1.E.Count - 1
            tmpDrwEl = New drwElement
            tempFeld = temp1.E.Item(k)
            zeichneFeld(k, Me.BrFeld)
            For l = 0 To 3
                tempx(l) = rahmenl + (drwFactor * tempFeld.Pkt(l).x)
                tempy(l) = PictureBox1.Height - rahmenu - (drwFactor * tempFeld.Pkt(l).y)
                tmpDrwEl.Pkt(l).x = tempx(l)
                tmpDrwEl.Pkt(l).y = tempy(l)
            Next l
            tmpDrwEl.el = k
            drwDB.Add(tmpDrwEl)
            If Me.CheckBoxFeldNr.Checked Then
                zeichneFeldNr(k, br)
                zeichneVDim(k, br)
                zeichneHDim(k, br)
            End If
        Next k
        ' Selected fields are painted a second time with BrAktFeld, and their labels with brakt,
        ' over the normal ones.
        For m = 0 To drwAktElements.Count - 1
            zeichneFeld(drwAktElements.Item(m), Me.BrAktFeld)
        Next m
        If Me.CheckBoxFeldNr.Checked Then
            For m = 0 To drwAktElements.Count - 1
                zeichneFeldNr(drwAktElements.Item(m), Me.brakt)
                zeichneVDim(drwAktElements.Item(m), Me.brakt)
                zeichneHDim(drwAktElements.Item(m), Me.brakt)
            Next m
        End If
        ' The gap is stashed in l, which is free now that the field loop is done, and zeroed while
        ' the bars are drawn. It is restored before the labels, whose offsets use the real gap.
        l = Me.fugeV
        Me.fugeV = 0
        ' Bars drawn later paint over earlier ones where they overlap. Type V/Vopt/X draws V bars
        ' first and then H bars; type H/Hopt/VH uses the reverse order.
        If Me.FTypV = True Or Me.FTypVopt = True Or Me.FTypX = True Then
            Me.LabelProgress.Text = strProgressTextZeichneV_Elemente
            Me.LabelProgress.Refresh()
            For j = 0 To temp1.V.Count - 1
                zeichneVElement(j, Me.BrV)
            Next j
            Me.LabelProgress.Text = strProgressTextZeichneH_Elemente
            Me.LabelProgress.Refresh()
            For i = 0 To temp1.H.Count - 1
                zeichneHElement(i, Me.Brh)
            Next i
        End If
        If Me.FTypH = True Or Me.FTypHopt = True Or Me.FTypVH = True Then
            Me.LabelProgress.Text = strProgressTextZeichneH_Elemente
            Me.LabelProgress.Refresh()
            For i = 0 To temp1.H.Count - 1
                zeichneHElement(i, Me.Brh)
            Next i
            Me.LabelProgress.Text = strProgressTextZeichneV_Elemente
            Me.LabelProgress.Refresh()
            For j = 0 To temp1.V.Count - 1
                zeichneVElement(j, Me.BrV)
            Next j
        End If
        Me.fugeV = l
        ' Element labels come last so that no bar covers them.
        If Me.CheckBoxDrwHVNr.Checked Then
            For j = 0 To temp1.V.Count - 1
                zeichneVNr(j, Me.br)
            Next j
            For i = 0 To temp1.H.Count - 1
                zeichneHNr(i, Me.br)
            Next i
        End If
        PictureBox1.Refresh()
	End Sub

	''' <summary>
	''' Rebuilds drwAktElements from the clicked field index according to the active selection mode,
	''' then fills the matching panel. Each mode block clears the selection first, so when several
	''' flags are set, the last matching block decides the result.
	''' </summary>
	Sub aktDrwKat(ByVal tmpdrwElmnt As Integer)
		Dim zeialt As Integer
		Dim spaaalt As Integer
		Dim spalte5, zeil As Integer
		Dim TmpFeld As Feld
        Dim z, s As Integer
        Dim gefunden As Boolean
		TmpFeld = New Feld
		' UserCall stays False while the panels are loaded and becomes True only at the end. Any
		' check of it during the ladePanel calls therefore sees False.
		UserCall = False
		If ChkFassade = True Then ladePanelFassade()
		' Field mode selects just the clicked field and enables the two position spinners.
		If ChkFeld = True Then
			Me.drwAktElements.Clear()
			drwAktElements.Add(tmpdrwElmnt)
			ladePanelFeld(tmpdrwElmnt)
			Me.NumericUpDownEPositionH.Enabled = True
			NumericUpDownEPositionV.Enabled = True
		End If
		' Finds the first row in FassadeDB.Z whose members include the clicked field and selects
		' all of that row's fields. For example, if field 7 is in row 2, every member of row 2 is
		' highlighted.
		If ChkZeile = True Then
			Me.drwAktElements.Clear()
            gefunden = False
            For s = 0 To FassadeDB.Z.Count - 1
                For zeil = 0 To CInt(FassadeDB.Z.Item(s).member.count - 1)
                    If FassadeDB.Z.Item(s).member.item(zeil) = tmpdrwElmnt Then
                        gefunden = True
                        Exit For
                    End If
                Next zeil
                If gefunden Then Exit For
            Next s
			' After the loop, s still holds the row where the search stopped, because Exit For
			' leaves the counter unchanged.
			zeialt = s
			For s = 0 To FassadeDB.Z.Item(zeialt).member.count - 1
                tmpdrwElmnt = FassadeDB.Z.Item(zeialt).member.item(s)
                drwAktElements.Add(tmpdrwElmnt)
            Next s
            ladePanelZeile(zeialt)
		End If
		' Does the same as the row search, using the columns in FassadeDB.S and ladePanelSpalte.
		If ChkSpalte = True Then
			Me.drwAktElements.Clear()
            gefunden = False
            For z = 0 To FassadeDB.S.Count - 1
                For spalte5 = 0 To CInt(FassadeDB.S.Item(z).member.count - 1)
                    If CBool(FassadeDB.S.Item(z).member.item(spalte5) = tmpdrwElmnt) Then
                        gefunden = True
                        Exit For
                    End If
                Next spalte5
                If gefunden Then Exit For
            Next z
			spaaalt = z
			For z = 0 To FassadeDB.S.Item(spaaalt).member.count - 1
                tmpdrwElmnt = FassadeDB.S.Item(spaaalt).member.item(z)
                drwAktElements.Add(tmpdrwElmnt)
            Next z
            ladePanelSpalte(spaaalt)
		End If
		UserCall = True
	End Sub

#End Region

End Class
