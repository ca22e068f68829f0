' Builds the text and list rows that describe facade fields and vertical and horizontal elements,
' and draws selection marks and spacing labels onto the graphics object oGrafik. Model coordinates
' become pixels through rahmenl, rahmenu, drwFactor and the PictureBox height, with y flipped so
' it grows upward. holedrwMitte applies that mapping to find a centre, and markiereFeld draws its
' circles and arrows around that point. redrawAktElements compares an earlier selection with
' drwAktElements and repaints only the fields whose state changed. zeichneSpaltenNr and
' zeichneZeilenNr label the gaps between successive xlist and ylist positions along the bottom and
' left edges.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Interop.NALLCOMSERVERLib

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Variablen fuer Sprachunterstuetzung "

#End Region

#Region " Windows COntrols "

#End Region

    'Kompletter Neuaufbau des Ausgabestrings und der ListBox-Elemente
    Private Function ListeFeldasTxt(ByRef tempFld As Feld, ByVal ausgabestr As String, ByVal y As Integer, ByVal anz As Integer) As String
        Dim feldtxt As String

        If tempFld.Typ = 1 Then
            feldtxt = strTxtListBoxFassade
        End If
        If tempFld.Typ = 2 Then
            feldtxt = strTxtListBoxZeile
        End If
        If tempFld.Typ = 3 Then
            feldtxt = strTxtListBoxSpalte
        End If
        If tempFld.Typ = 4 Then
            feldtxt = strTxtListBoxFeld
        End If

        ' Fields of element type "E_X" add nothing, so the string comes back unchanged for them.
        If tempFld.ElementTyp <> "E_X" Then
            ' Fixed space runs keep the values in columns. For example anz=3, GroesseV=1.25 and
            ' GroesseH=2 give "03", "01.250", "02.000" and the area "02.500", each padded to its
            ' column.
            ausgabestr = ausgabestr + anz.ToString("00") & "                "
            ausgabestr = ausgabestr & tempFld.GroesseV.ToString("00.000") & "           "
            ausgabestr = ausgabestr & tempFld.GroesseH.ToString("00.000") & "          "
            ausgabestr = ausgabestr & (tempFld.GroesseV * tempFld.GroesseH).ToString("00.000") & "          "

            ' Only the nine codes below end the row, with the caption of the matching checkbox and
            ' a line break. Any other code leaves the row open, so the next row is appended on the
            ' same line.
            If tempFld.ElementTyp = "E_GL" Then
                ausgabestr = ausgabestr & CheckBoxEGL.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_PA" Then
                ausgabestr = ausgabestr & CheckBoxEPA.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_FL" Then
                ausgabestr = ausgabestr & CheckBoxEFL.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_FR" Then
                ausgabestr = ausgabestr & CheckBoxEFR.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_FK" Then
                ausgabestr = ausgabestr & CheckBoxEFK.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_FS" Then
                ausgabestr = ausgabestr & CheckBoxEFS.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_TL" Then
                ausgabestr = ausgabestr & CheckBoxETL.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_TR" Then
                ausgabestr = ausgabestr & CheckBoxETR.Text & vbNewLine
            End If

            If tempFld.ElementTyp = "E_T2" Then
                ausgabestr = ausgabestr & CheckBoxET2.Text & vbNewLine
            End If
        End If

        ' Returns the incoming text with this field's row appended. The caller passes the growing
        ' string back in for the next field.
        ListeFeldasTxt = ausgabestr

    End Function


    'ausgabeVElementinListView
    '
    '7.2011
    'Ausgabe eines Vertikalen Elements in einem ListView
    Public Sub ausgabeVElementinListView(ByVal tempVElement As Element, ByVal anz As Integer)

        Dim temp As System.Windows.Forms.ListViewItem

        ' The number goes in the first column, then length and type as subitems, so the ListView
        ' columns must be in that order. "##0" prints 7 as "7" and 0 as "0".
        temp = Me.ListViewVElemente.Items.Add(anz.ToString("##0"))
        temp.SubItems.Add(tempVElement.Laenge.ToString("##0.000"))
        temp.SubItems.Add(tempVElement.Typ)

    End Sub


    'ausgabeHElementinListView
    '
    '7.2011
    'Ausgabe eines Horizontalen Elements in einem ListView
    Public Sub ausgabeHElementinListView(ByVal tempHElement As Element, ByVal anz As Integer)

        Dim temp As System.Windows.Forms.ListViewItem

        ' Same row layout as the vertical list, written to the horizontal ListView instead.
        temp = Me.ListViewHElemente.Items.Add(anz.ToString("##0"))
        temp.SubItems.Add(tempHElement.Laenge.ToString("##0.000"))
        temp.SubItems.Add(tempHElement.Typ)

    End Sub


    'Kompletter Neuaufbau des Ausgabestrings und der ListBox-Elemente
    Private Function ListeVElementasTxt(ByVal tempVElement As Element, ByVal ausgabestr As String, ByVal y As Integer, ByVal anz As Integer) As String

        ' Number, 16 spaces and then the length with three decimals. For example anz=4 and
        ' Laenge=2.5 give "04" followed by "02.500".
        ausgabestr = ausgabestr + anz.ToString("00") & "                "
        ausgabestr = ausgabestr & tempVElement.Laenge.ToString("00.000") & vbNewLine

        ListeVElementasTxt = ausgabestr

    End Function

    ''' <summary>
    ''' Builds a multi-line block for one vertical element: a header with Position.SubPosition, the
    ''' length, the coordinates of Pkt(0) and Pkt(1), and the type.
    ''' </summary>
    Private Function ausgVElementasText(ByRef tempVElement As Element, ByVal ausgabestr As String, ByVal e As Integer) As String

        ausgabestr += strTxtListBoxVElement & " " & CStr(tempVElement.Position) & "." & CStr(tempVElement.SubPosition) & vbCrLf
        ausgabestr += strTxtListBoxLaenge & ": " & tempVElement.Laenge.ToString("00.000") & vbNewLine
        ' Only the first two points are printed, since an element is described by a start point
        ' and an end point.
        ausgabestr += "0: " & tempVElement.Pkt(0).x.ToString("00.000") & "  " & tempVElement.Pkt(0).y.ToString("00.000") & _
                    vbTab & "1: " & tempVElement.Pkt(1).x.ToString("00.000") & "   " & tempVElement.Pkt(1).y.ToString("00.000") & vbNewLine
        ausgabestr += "Typ: " & tempVElement.Typ & vbNewLine
        Return ausgabestr

    End Function

    'Kompletter Neuaufbau des Ausgabestrings und der ListBox-Elemente
    Private Function ListeHElementasTxt(ByVal tempHElement As Element, ByVal ausgabestr As String, ByVal y As Integer, ByVal anz As Integer) As String

        ' Wider padding than the vertical variant, so horizontal lengths line up in a column
        ' further to the right.
        ausgabestr = ausgabestr + anz.ToString("00") & "                                      "
        ausgabestr = ausgabestr & tempHElement.Laenge.ToString("00.000") & vbNewLine

        ListeHElementasTxt = ausgabestr

    End Function

    Private Function ausgHElementasText(ByRef tempHElement As Element, ByVal ausgabestr As String, ByVal e As Integer) As String

        ' Same block layout as ausgVElementasText, headed with the horizontal label.
        ausgabestr += strTxtListBoxHElement & " " & CStr(tempHElement.Position) & "." & CStr(tempHElement.SubPosition) & vbCrLf
        ausgabestr += strTxtListBoxLaenge & ": " & tempHElement.Laenge.ToString("00.000") & vbNewLine
        ausgabestr += "0: " & tempHElement.Pkt(0).x.ToString("00.000") & "  " & tempHElement.Pkt(0).y.ToString("00.000") & _
                    vbTab & "1: " & tempHElement.Pkt(1).x.ToString("00.000") & "   " & tempHElement.Pkt(1).y.ToString("00.000") & vbNewLine
        ausgabestr += "Typ: " & tempHElement.Typ & vbNewLine
        Return ausgabestr

    End Function

    Public Sub redrawAktElements(ByVal drwAktElementsPrev As ArrayList)
        ' Repaints only the difference between the two selections. Fields in both lists keep their
        ' highlight and are not drawn again.
        Dim j As Integer

        ' A field that was selected before but is no longer in drwAktElements goes back to the
        ' normal fill BrFeld and the normal brush br.
        For j = 0 To drwAktElementsPrev.Count() - 1
            If Not drwAktElements.Contains(drwAktElementsPrev(j)) Then
                ' Filling the field paints over its number and dimensions, so they are drawn again
                ' afterwards when CheckBoxFeldNr is checked.
                zeichneFeld(CInt(drwAktElementsPrev(j)), BrFeld)
                If CheckBoxFeldNr.Checked = True Then
                    zeichneFeldNr(CInt(drwAktElementsPrev(j)), br)
                    'hinzugefuegt, da Vermerkung sonst weg
                    zeichneVDim(CInt(drwAktElementsPrev(j)), br)
                    zeichneHDim(CInt(drwAktElementsPrev(j)), br)
                End If
            End If
        Next
        ' Newly selected fields get the highlight fill BrAktFeld and brakt. Entries are field
        ' indices, converted with CInt.
        For j = 0 To drwAktElements.Count() - 1
            If Not drwAktElementsPrev.Contains(drwAktElements(j)) Then
                zeichneFeld(CInt(drwAktElements(j)), BrAktFeld)
                If CheckBoxFeldNr.Checked = True Then
                    zeichneFeldNr(CInt(drwAktElements(j)), brakt)
                    'hinzugefuegt, da Vermerkung sonst weg
                    zeichneVDim(CInt(drwAktElements(j)), brakt)
                    zeichneHDim(CInt(drwAktElements(j)), brakt)
                End If
            End If
        Next
    End Sub

    'Markierung des durch i zugewiesene Feld, das mit dem Richtungsvektor richtg gewählt werden soll
    Public Sub markiereFeld(ByVal i As Integer, ByVal richtg As Richtung)
        Dim mitte As New Punkt

        ' Unlike redrawAktElements, the number and dimensions are drawn here whether or not
        ' CheckBoxFeldNr is checked.
        zeichneFeld(i, BrAktFeld)
        zeichneFeldNr(i, brakt)
        zeichneVDim(i, brakt)
        zeichneHDim(i, brakt)

        ' Screen centre of field i. Every shape below is drawn at a fixed pixel offset from it, so
        ' the marker keeps its size at any zoom.
        mitte = holedrwMitte(i, "E")

        'optische Darstellung des aktuell bearbeiteten Feldes als Ellipse
        oGrafik.DrawEllipse(pnakt, CInt(mitte.x - 15), CInt(mitte.y - 15), 30, 30)
        ' Three rings with radii 15, 18 and 21 px. The outer ring at 21 px is where the arrows
        ' start.
        oGrafik.DrawEllipse(pnakt, CInt(mitte.x - 18), CInt(mitte.y - 18), 36, 36)
        oGrafik.DrawEllipse(pnakt, CInt(mitte.x - 21), CInt(mitte.y - 21), 42, 42)
        ' A positive H draws shafts from 21 to 41 px on both sides, with triangles whose tips sit
        ' at 57 px and point outward. Zero draws no horizontal arrow.
        If richtg.H <> 0 Then
            If richtg.H > 0 Then
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 21), CInt(mitte.y), CInt(mitte.x - 41), CInt(mitte.y))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 21), CInt(mitte.y), CInt(mitte.x + 41), CInt(mitte.y))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 41), CInt(mitte.y + 8), CInt(mitte.x - 41), CInt(mitte.y - 8))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 41), CInt(mitte.y - 8), CInt(mitte.x - 41 - 16), CInt(mitte.y))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 41 - 16), CInt(mitte.y), CInt(mitte.x - 41), CInt(mitte.y + 8))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 41), CInt(mitte.y + 8), CInt(mitte.x + 41), CInt(mitte.y - 8))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 41), CInt(mitte.y - 8), CInt(mitte.x + 41 + 16), CInt(mitte.y))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 41 + 16), CInt(mitte.y), CInt(mitte.x + 41), CInt(mitte.y + 8))
            End If
            ' A negative H draws triangles with no shafts, their bases at 37 px and their tips
            ' touching the ring at 21 px, so they point inward.
            If richtg.H < 0 Then
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 21), CInt(mitte.y), CInt(mitte.x - 21 - 16), CInt(mitte.y - 8))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 21 - 16), CInt(mitte.y - 8), CInt(mitte.x - 21 - 16), CInt(mitte.y + 8))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 21 - 16), CInt(mitte.y + 8), CInt(mitte.x - 21), CInt(mitte.y))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 21), CInt(mitte.y), CInt(mitte.x + 21 + 16), CInt(mitte.y - 8))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 21 + 16), CInt(mitte.y - 8), CInt(mitte.x + 21 + 16), CInt(mitte.y + 8))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 21 + 16), CInt(mitte.y + 8), CInt(mitte.x + 21), CInt(mitte.y))
            End If
        End If

        ' The same scheme as H, turned onto the vertical axis. When H and V are both non-zero,
        ' both arrow pairs are drawn.
        If richtg.V <> 0 Then
            If richtg.V > 0 Then
                oGrafik.DrawLine(pnakt, CInt(mitte.x), CInt(mitte.y - 21), CInt(mitte.x), CInt(mitte.y - 41))
                oGrafik.DrawLine(pnakt, CInt(mitte.x), CInt(mitte.y + 21), CInt(mitte.x), CInt(mitte.y + 41))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 8), CInt(mitte.y - 41), CInt(mitte.x - 8), CInt(mitte.y - 41))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 8), CInt(mitte.y - 41), CInt(mitte.x), CInt(mitte.y - 41 - 16))
                oGrafik.DrawLine(pnakt, CInt(mitte.x), CInt(mitte.y - 41 - 16), CInt(mitte.x + 8), CInt(mitte.y - 41))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 8), CInt(mitte.y + 41), CInt(mitte.x - 8), CInt(mitte.y + 41))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 8), CInt(mitte.y + 41), CInt(mitte.x), CInt(mitte.y + 41 + 16))
                oGrafik.DrawLine(pnakt, CInt(mitte.x), CInt(mitte.y + 41 + 16), CInt(mitte.x + 8), CInt(mitte.y + 41))
            End If
            ' A negative V draws inward triangles above and below, with their tips on the outer
            ' ring.
            If richtg.V < 0 Then
                oGrafik.DrawLine(pnakt, CInt(mitte.x), CInt(mitte.y - 21), CInt(mitte.x - 8), CInt(mitte.y - 21 - 16))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 8), CInt(mitte.y - 21 - 16), CInt(mitte.x + 8), CInt(mitte.y - 21 - 16))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 8), CInt(mitte.y - 21 - 16), CInt(mitte.x), CInt(mitte.y - 21))
                oGrafik.DrawLine(pnakt, CInt(mitte.x), CInt(mitte.y + 21), CInt(mitte.x - 8), CInt(mitte.y + 21 + 16))
                oGrafik.DrawLine(pnakt, CInt(mitte.x - 8), CInt(mitte.y + 21 + 16), CInt(mitte.x + 8), CInt(mitte.y + 21 + 16))
                oGrafik.DrawLine(pnakt, CInt(mitte.x + 8), CInt(mitte.y + 21 + 16), CInt(mitte.x), CInt(mitte.y + 21))
            End If
        End If

    End Sub

    'Rückgabe der Mitte des Feldes oder Elements mit dem Index i auf dem Bildschirml
    Public Function holedrwMitte(ByVal i As Integer, ByVal typ As String) As Punkt
        ' The arrays hold four entries so that the four corner points of a field fit. Elements use
        ' only entries 0 and 1.
        Dim pt(3), ptyl(3) As Integer
        Dim ptm As New Punkt
        Dim aktFld As New Feld
        Dim aktElement As New Element

        If typ = "V" Then

            ' The element is fetched before the loop because the loop reuses i as its counter.
            ' Moving the lookup below the loop would read the wrong entry.
            aktElement = FassadeDB.V(i)

            ' Model-to-screen mapping: x = rahmenl + drwFactor*x and y = Height - rahmenu -
            ' drwFactor*y, which flips y so that model y grows upward.
            For i = 0 To 1
                pt(i) = CInt(rahmenl + drwFactor * aktElement.Pkt(i).x)
                ptyl(i) = CInt(PictureBox1.Height - rahmenu - drwFactor * aktElement.Pkt(i).y)
            Next

            ' A vertical element takes its start x and the midpoint of its two screen y values.
            ' For example ptyl 300 and 200 give 300 - 50 = 250.
            ptm.x = pt(0)
            ptm.y = ptyl(0) - (ptyl(0) - ptyl(1)) / 2

        End If

        If typ = "H" Then

            aktElement = FassadeDB.H(i)

            For i = 0 To 1
                pt(i) = CInt(rahmenl + drwFactor * aktElement.Pkt(i).x)
                ptyl(i) = CInt(PictureBox1.Height - rahmenu - drwFactor * aktElement.Pkt(i).y)
            Next

            ' A horizontal element takes the midpoint in x and its start y. For example pt 100 and
            ' 160 give 130.
            ptm.x = pt(0) + (pt(1) - pt(0)) / 2
            ptm.y = ptyl(0)

        End If

        If typ = "E" Then

            aktFld = FassadeDB.E(i)

            For i = 0 To 3
                pt(i) = CInt(rahmenl + drwFactor * aktFld.Pkt(i).x)
                ptyl(i) = CInt(PictureBox1.Height - rahmenu - drwFactor * aktFld.Pkt(i).y)
            Next

            ' A field's centre uses corners 0 and 1 for the width and corners 0 and 3 for the
            ' height.
            ptm.x = pt(0) + (pt(1) - pt(0)) / 2
            ptm.y = ptyl(0) - (ptyl(0) - ptyl(3)) / 2

        End If
        ' If typ is none of "V", "H" or "E", the Punkt comes back as it was freshly created.
        Return ptm
    End Function

    Private Sub zeichneSpaltenNr()
        Dim tempx As Integer
        Dim tempy As Integer
        Dim i As Integer
        Dim aktFld As New Feld
        Dim format As New StringFormat
        Dim center As New Punkt
        Dim fontgreySolidBr As SolidBrush
        Dim ausgabe As String
        Dim abstand As Double

        ' The labels take the form's text colour. Brush and format are disposed at the end, so
        ' they live only for this call.
        fontgreySolidBr = New SolidBrush(Me.ForeColor)

        For i = 0 To xlist.Count - 1
            ' Each xlist value gets a 10 px tick below the drawing, offset by drwaktoffsetfeld +
            ' 10 from the bottom margin.
            tempx = CInt(rahmenl + drwFactor * xlist(i))
            tempy = CInt(Me.PictureBox1.Height - rahmenu + drwaktoffsetfeld + 10)
            oGrafik.DrawLine(pnv, tempx, tempy, tempx, tempy + 10)

            ' Every adjacent pair of positions gets a label, so n positions give n-1 labels and
            ' the last tick gets none.
            If i <= xlist.Count - 2 Then
                '----------------------------------------------------------------------------------------------------------
                center.x = (xlist(i + 1) - xlist(i)) / 2
                '----------------------------------------------------------------------------------------------------------
                center.x = rahmenl + drwFactor * (xlist(i) + center.x)
                '----------------------------------------------------------------------------------------------------------
                format.Alignment = StringAlignment.Center
                format.LineAlignment = StringAlignment.Near
                format.FormatFlags = 0

                ' When half the gap is under 13 px, the label switches to right-to-left near
                ' alignment, centred vertically. For example a gap of 0.5 at drwFactor 40 is 20
                ' px, half is 10, so the alternate layout is used.
                If center.x - tempx < 13 Then
                    format.Alignment = StringAlignment.Near
                    format.LineAlignment = StringAlignment.Center
                    format.FormatFlags = StringFormatFlags.DirectionRightToLeft
                End If

                ' The label is the gap in model units, not the position. 1.5 prints as "1.50" and
                ' 0.25 as "0.25".
                abstand = xlist(i + 1) - xlist(i)
                ausgabe = abstand.ToString("##0.00")
                oGrafik.DrawString(ausgabe, font1, fontgreySolidBr, CType(center.x, Single), CType(tempy, Single), format)

            End If
        Next

        ' The format object is reused across the loop, which is why each iteration sets all three
        ' properties again before any test.
        fontgreySolidBr.Dispose()
        format.Dispose()

    End Sub

    Private Sub zeichneZeilenNr()
        Dim tempx As Integer
        Dim tempy As Integer
        Dim i As Integer
        Dim aktFld As New Feld
        Dim format As New StringFormat
        Dim center As New Punkt
        Dim fontgreySolidBr As SolidBrush
        Dim ausgabe As String
        Dim abstand As Double

        fontgreySolidBr = New SolidBrush(Me.ForeColor)


        For i = 0 To ylist.Count() - 1

            ' The ticks sit left of the drawing at a fixed x, offset by drwaktoffsetfeld + 10 from
            ' the left margin, and each is 10 px long.
            tempx = CInt(rahmenl - drwaktoffsetfeld - 10)
            'Hoehe des Fensters zur Umrechnung wird bereits vom oberen rand abgezogen
            'folglich auch hier
            tempy = CInt(Me.PictureBox1.Height() - rahmenu - drwFactor * ylist(i))
            oGrafik.DrawLine(pnv, tempx - 10, tempy, tempx, tempy)

            ' Pairs of adjacent ylist values are labelled at their vertical midpoint. The extra
            ' pixel in the midpoint nudges the label down by one.
            If i <= ylist.Count - 2 Then
                '----------------------------------------------------------------------------------------------------------
                center.y = (ylist(i + 1) - ylist(i)) / 2
                '----------------------------------------------------------------------------------------------------------
                center.y = Me.PictureBox1.Height() - rahmenu + 1 - drwFactor * (ylist(i) + center.y)
                '----------------------------------------------------------------------------------------------------------
                format.Alignment = StringAlignment.Center
                format.LineAlignment = StringAlignment.Far
                format.FormatFlags = StringFormatFlags.DirectionRightToLeft

                ' Rows less than 13 px from tick to midpoint use far alignment, centred vertically
                ' and left to right. Otherwise the text is centred, anchored at its far line edge
                ' and drawn right to left.
                If tempy - center.y < 13 Then
                    format.Alignment = StringAlignment.Far
                    format.LineAlignment = StringAlignment.Center
                    format.FormatFlags = 0
                End If

                ' As with the columns, the label shows the row height ylist(i+1) - ylist(i) with
                ' two decimals, drawn at the tick's x.
                abstand = (ylist(i + 1) - ylist(i))
                ausgabe = abstand.ToString("##0.00")
                oGrafik.DrawString(ausgabe, font1, fontgreySolidBr, CType(tempx, Single), CType(center.y, Single), format)
            End If

        Next

        fontgreySolidBr.Dispose()
        format.Dispose()

    End Sub

End Class
