' Keeps a Fassade model up to date and renders it for display: f holds the whole facade, Z the
' rows, S the columns, E the single fields, and V and H are further Element lists. The write
' methods put a Feld at an index in one of those lists, and the aendere methods first rebuild its
' four corner points with SetPoints. ausgabeText builds a full text dump of the model plus drwDB,
' xlist and ylist for RichTextBox1. ausgabeListe groups fields and the V and H elements into
' counted piece lists for the list views and RichTextBoxListe. Both build their text in the
' form-level string ausgabestr.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Interop.NALLCOMSERVERLib
Imports System.String
Partial Public Class Fassadenmodellierer
	Inherits System.Windows.Forms.Form



#Region " Synchronisieren und Initialisieren der Panels "

    ''' <summary>
    ''' Shows the mean GroesseV and GroesseH of the selected elements; drwAktElements holds indices
    ''' into FassadeDB.E, not the Feld objects themselves.
    ''' </summary>
    Public Sub ladePanelFelder()
        Dim i, i_tmp As Integer
        Dim tmpFeld As New Feld

        EGroesseV = 0
        EGroesseH = 0

        For i = 0 To drwAktElements.Count - 1
            i_tmp = CType(drwAktElements.Item(i), Integer)
            tmpFeld = CType(FassadeDB.E.Item(i_tmp), Feld)
            EGroesseV = FassadeDB.E.Item(i_tmp).GroesseV + EGroesseV
        Next i
        ' After Next, i equals drwAktElements.Count, so this divides the sum by the number of
        ' selected elements; e.g. GroesseV 1.0 and 2.0 give 3.0 / 2 = 1.5.
        EGroesseV = EGroesseV / i
        TextBoxEGroesseV.Text = CType(EGroesseV, String)

        For i = 0 To drwAktElements.Count - 1
            i_tmp = CType(drwAktElements.Item(i), Integer)
            tmpFeld = CType(FassadeDB.E.Item(i_tmp), Feld)
            EGroesseH = FassadeDB.E.Item(i_tmp).GroesseH + EGroesseH
        Next i
        EGroesseH = EGroesseH / i
        TextBoxEGroesseH.Text = CType(EGroesseH, String)

        ' The derived sizes and positions are shown read-only, while both equal-split checkboxes
        ' are cleared but left usable.
        NumericUpDownEPositionH.Enabled = False
        NumericUpDownEPositionV.Enabled = False
        TextBoxEGroesseV.Enabled = False
        TextBoxEGroesseH.Enabled = False
        CheckBoxEqualH.Checked = False
        CheckBoxEqualH.Enabled = True
        CheckBoxEqualV.Checked = False
        CheckBoxEqualV.Enabled = True
        TextBoxTeilungsGroesseH.Enabled = False
        TextBoxTeilungsGroesseV.Enabled = False


    End Sub

#End Region

#Region " Houekeeping-Routinen"

#Region "Anfuegen, Einfuegen von Elementen"

    Public Sub schreibFassadetoDB(ByRef temp1 As Fassade, ByVal temp As Feld)

        temp1.f = temp

    End Sub

    ''' <summary>
    ''' When z is at or past the end, the row is appended at the end rather than at z (Count 2, z 5
    ''' puts it at index 2); otherwise the entry at z is replaced and the list length stays the
    ''' same.
    ''' </summary>
    Public Sub schreibZeiletoDB(ByRef temp1 As Fassade, ByVal z As Integer, ByVal temp As Feld)
        'Fügt neue Zeile an Zeilenliste an
        If temp1.Z.Count <= z Then
            temp1.Z.Add(temp)
        Else
            temp1.Z.RemoveAt(z)
            temp1.Z.Insert(z, temp)
        End If

    End Sub

    ''' <summary>
    ''' Same replace-or-append rule as schreibZeiletoDB, applied to the column list S.
    ''' </summary>
    Public Sub schreibSpaltetoDB(ByRef temp1 As Fassade, ByVal s As Integer, ByVal temp As Feld)
        ' spaltenliste

        If temp1.S.Count <= s Then
            temp1.S.Add(temp)
        Else
            temp1.S.RemoveAt(s)
            temp1.S.Insert(s, temp)
        End If


    End Sub

    ''' <summary>
    ''' The target index comes from the field's own grid position in row-major order with f.TeilungH
    ''' fields per row, not from z or s.
    ''' </summary>
    Public Sub schreibFeldtoDB(ByRef temp1 As Fassade, ByVal z As Integer, ByVal s As Integer, ByVal temp As Feld)
        Dim x As Integer

        ' Example: TeilungH 4, PositionV 2, PositionH 1 gives x = 2 * 4 + 1 = 9.
        x = temp.PositionV * temp1.f.TeilungH + temp.PositionH

        ' An index at or past the end appends instead, so the field only lands at x if fields are
        ' written in row-major order with none skipped.
        If temp1.E.Count <= x Then
            temp1.E.Add(temp)
        Else
            temp1.E.Item(x) = temp
        End If

    End Sub

    ''' <summary>
    ''' t must be an existing index of E, because the old entry is removed before the new one goes
    ''' in at the same place.
    ''' </summary>
    Public Sub aendereFeldinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal tmp As Feld, ByVal p1 As Punkt)

        Dim tmppoint(3) As Punkt

        ' Corners are recomputed from the new lower-left point p1 and the field's sizes, so a
        ' moved or resized field keeps a consistent outline.
        tmppoint = SetPoints(tmp, p1)
        tmp.Pkt = tmppoint

        temp1.E.RemoveAt(t)
        temp1.E.Insert(t, tmp)

    End Sub


    ''' <summary>
    ''' Same as aendereFeldinDB, applied to the row list Z.
    ''' </summary>
    Public Sub aendereZeileinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal tmp As Feld, ByVal p1 As Punkt)


        Dim tmppoint(3) As Punkt

        tmppoint = SetPoints(tmp, p1)
        tmp.Pkt = tmppoint

        temp1.Z.RemoveAt(t)
        temp1.Z.Insert(t, tmp)

    End Sub

    ''' <summary>
    ''' Same as aendereFeldinDB, applied to the column list S.
    ''' </summary>
    Public Sub aendereSpalteinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal tmp As Feld, ByVal p1 As Punkt)

        Dim tmppoint(3) As Punkt

        tmppoint = SetPoints(tmp, p1)
        tmp.Pkt = tmppoint

        temp1.S.RemoveAt(t)
        temp1.S.Insert(t, tmp)


    End Sub


    ''' <summary>
    ''' Unlike the write methods, this shifts every later entry up by one index instead of
    ''' replacing.
    ''' </summary>
    Public Sub einfuegenFeldinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal tmp As Feld)

        temp1.E.Insert(t, tmp)

    End Sub

    Public Sub anhaengenFeldanDB(ByRef temp1 As Fassade, ByVal tmp As Feld)

        temp1.E.Add(tmp)

    End Sub

    Public Sub einfuegenZeileinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal tmp As Feld)

        temp1.Z.Insert(t, tmp)

    End Sub

    Public Sub einfuegenSpalteinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal tmp As Feld)

        temp1.S.Insert(t, tmp)

    End Sub


    ''' <summary>
    ''' Builds the four corners counter-clockwise from the lower-left point p: 0 lower left, 1 lower
    ''' right, 2 upper right, 3 upper left. Dim bio(3) yields four slots, 0 to 3.
    ''' </summary>
    Public Function SetPoints(ByVal temp As Feld, ByVal p As Punkt) As Array

        Dim bio(3) As Punkt

        ' links unten
        bio(0).x = p.x
        'übergabeParameter = linker punkt
        bio(1).x = p.x + temp.GroesseH
        bio(2).x = p.x + temp.GroesseH
        bio(3).x = p.x

        bio(0).y = p.y
        bio(1).y = p.y
        ' Example: p (1, 2), GroesseH 3, GroesseV 4 give (1,2), (4,2), (4,6), (1,6).
        bio(2).y = p.y + temp.GroesseV
        bio(3).y = p.y + temp.GroesseV
        SetPoints = bio

    End Function

#End Region

#Region " Ausgabe-Funktionen"

#Region "Ausgabe in Richtext"

    ''' <summary>
    ''' Writes the facade, then rows and columns with their member lists, single fields, V and H
    ''' elements, drawing elements and the X and Y value lists, in that order. Each helper takes the
    ''' text so far and returns it extended.
    ''' </summary>
    Public Sub ausgabeText(ByRef temp1 As Fassade)

        Dim temp As New Feld
        Dim tempDRW As drwElement
        Dim tempD As Element = New Element
        Dim a, i, j, n As Integer
        Dim k As Double
        Dim tempE As Element = New Element

        'Statusmeldung
        LabelProgress.Text = CType(strProgressTextAkttext, String)
        LabelProgress.Refresh()

        ausgabestr = ""

        temp = temp1.f
        ' The facade entry is labelled with index 0. Rows, columns and fields below are labelled
        ' by their own list index.
        ausgabestr = ausgFeldasTxt(temp, ausgabestr, 0)

        ausgabestr = ausgabestr + Chr(13) + Chr(10)
        For i = 0 To temp1.Z.Count - 1
            temp = temp1.Z.Item(i)
            ausgabestr = ausgFeldasTxt(temp, ausgabestr, i)

            ausgabestr = ausgabestr + "Member:" + Chr(13) + Chr(10)

            For j = 0 To temp.Member.Count - 1
                ' Members are joined with &, so non-string entries are converted to text, each
                ' followed by two spaces.
                ausgabestr = ausgabestr & temp1.Z.Item(i).member.item(j) & "  "

            Next j

            ausgabestr = ausgabestr + Chr(13) + Chr(10)

            ausgabestr = ausgabestr + Chr(13) + Chr(10)
        Next i

        For n = 0 To temp1.S.Count - 1
            temp = temp1.S.Item(n)
            ausgabestr = ausgFeldasTxt(temp, ausgabestr, n)
            ausgabestr = ausgabestr + "Member:" + Chr(13) + Chr(10)

            For j = 0 To temp.Member.Count - 1
                ausgabestr = ausgabestr & temp1.S.Item(n).member.item(j) & "  "

            Next j

            ausgabestr = ausgabestr + Chr(13) + Chr(10)

            ausgabestr = ausgabestr + Chr(13) + Chr(10)
        Next n

        For j = 0 To temp1.E.Count - 1
            temp = temp1.E.Item(j)
            ausgabestr = ausgFeldasTxt(temp, ausgabestr, j)

            ausgabestr = ausgabestr + Chr(13) + Chr(10)

        Next j

        For a = 0 To temp1.V.Count - 1
            tempE = CType(temp1.V.Item(a), Element)
            ausgabestr = ausgVElementasText(tempE, ausgabestr, a)
            ausgabestr = ausgabestr + Chr(13) + Chr(10)
        Next a

        For a = 0 To temp1.H.Count - 1
            tempD = CType(temp1.H.Item(a), Element)
            ausgabestr = ausgHElementasText(tempD, ausgabestr, a)
            ausgabestr = ausgabestr + Chr(13) + Chr(10)
        Next a


        For a = 0 To drwDB.Count - 1
            tempDRW = CType(drwDB.Item(a), drwElement)
            ausgabestr = ausgabestr & tempDRW.el
            ausgabestr = ausgabestr + Chr(13) + Chr(10)
            ' The upper corners 3 and 2 are printed on the first line and 0 and 1 below, so the
            ' text mirrors the rectangle from SetPoints. "000" rounds to whole numbers padded to
            ' three digits, e.g. 7.6 gives "008".
            ausgabestr = ausgabestr + "3: " + tempDRW.Pkt(3).x.ToString("000") + "  " + tempDRW.Pkt(3).y.ToString("000") + Chr(9) + _
                                        "2: " + tempDRW.Pkt(2).x.ToString("000") + "   " + tempDRW.Pkt(2).y.ToString("000") + Chr(13) + Chr(10)
            ausgabestr = ausgabestr + "0: " + tempDRW.Pkt(0).x.ToString("000") + "  " + tempDRW.Pkt(0).y.ToString("000") + Chr(9) + _
                                        "1: " + tempDRW.Pkt(1).x.ToString("000") + "   " + tempDRW.Pkt(1).y.ToString("000") + Chr(13) + Chr(10)
            ausgabestr = ausgabestr + Chr(13) + Chr(10)
        Next a

        ausgabestr = ausgabestr + Chr(13) + Chr(10)

        ausgabestr = ausgabestr + "X-Werte:" + Chr(13) + Chr(10)
        For a = 0 To xlist.Count - 1
            k = CType(xlist.Item(a), Double)
            ' The format keeps at least one integer digit and 21 decimals, e.g. 1.5 gives
            ' "1.500000000000000000000".
            ausgabestr = ausgabestr + k.ToString("##0.000000000000000000000") + Chr(13) + Chr(10)
        Next a

        ausgabestr = ausgabestr + Chr(13) + Chr(10)

        ausgabestr = ausgabestr + "Y-Werte:" + Chr(13) + Chr(10)
        For a = 0 To ylist.Count - 1
            k = CType(ylist.Item(a), Double)
            ausgabestr = ausgabestr + k.ToString("##0.000000000000000000000") + Chr(13) + Chr(10)
        Next a

        RichTextBox1.Text = ausgabestr
        RichTextBox1.Refresh()

    End Sub

    ''' <summary>
    ''' Builds counted piece lists. Entries that match an earlier one are merged into a single line
    ''' with a count, separately for fields, V elements and H elements. Each section is followed by
    ''' a total.
    ''' </summary>
    Public Sub ausgabeListe(ByRef temp1 As Fassade)

        Dim i, j As Integer

        Dim tempD As Element = New Element
        Dim tempV As Element = New Element
        Dim tempF As Feld = New Feld

        Dim geleichteListe As arraylist = New ArrayList
        Dim anzListe As arraylist = New ArrayList

        LabelProgress.Text = CType(strProgressTextAktStatistik, String)
        LabelProgress.Refresh()
        ListViewFassade.Items.Clear()
        ListViewFelder.Items.Clear()
        ListViewHElemente.Items.Clear()
        ListViewVElemente.Items.Clear()

        ' The reset is required because ListenKopfasTxt appends to the shared ausgabestr and
        ' returns it. Without it, the header would follow text left from an earlier output.
        ausgabestr = ""

        ausgabestr = CType(ListenKopfasTxt(), String)
        ausgabestr = ausgabestr + Chr(13) + Chr(10)

        'Ausgabe Fassade
        tempF = CType(temp1.f, Feld)
        ausgabestr = ausgabestr + "FASSADE" + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "---------------------------------------------------------------------------------------------------------" + Chr(13) + Chr(10)
        ausgabestr = ListeFeldasTxt(tempF, ausgabestr, 0, 1)

        ausgabestr = ausgabestr + vbCrLf

        'Ausgabe Felder (E)
        ausgabestr = ausgabestr + "FELDER" + vbCrLf
        ausgabestr = ausgabestr + "---------------------------------------------------------------------------------------------------------" + vbCrLf

        ' geleichteListe keeps one representative per group and anzListe its count at the same
        ' index; both are cleared before each section.
        geleichteListe.Clear() : anzListe.Clear()
        For i = 0 To temp1.E.Count - 1
            For j = 0 To geleichteListe.Count - 1
                ' A field joins a group when gleichtxt accepts both sizes and the ElementTyp
                ' strings are equal; the GoTo then skips creating a new group.
                If (gleichtxt(temp1.E.Item(i).groesseh, geleichteListe.Item(j).groesseh) And _
                gleichtxt(temp1.E.Item(i).groessev, geleichteListe.Item(j).groessev) And _
                CType(temp1.E.Item(i).elementtyp = geleichteListe.Item(j).elementtyp, Boolean)) Then
                    anzListe.Item(j) = CType(anzListe.Item(j) + 1, Integer)
                    GoTo Label1
                End If
            Next j
            ' No group matched, so this field starts a new group with count 1. Example: fields
            ' (1,2,E_GL), (1,2,E_GL), (1,3,E_GL) give two groups counted 2 and 1.
            tempF = CType(temp1.E.Item(i), Feld)
            geleichteListe.Add(tempF)
            anzListe.Add(CType(1, Integer))
Label1:
        Next i

        Dim zaehlerportal As Integer = 0
        For i = 0 To geleichteListe.Count - 1
            tempF = CType(geleichteListe.Item(i), Feld)
            ausgabestr = ListeFeldasTxt(tempF, ausgabestr, i, CType(anzListe.Item(i), Integer))
            ausgabeFeldinListView(tempF, CType(anzListe.Item(i), Integer))
            ' The total counts every grouped field except those of type E_X.
            If Not tempF.ElementTyp = "E_X" Then
                zaehlerportal = zaehlerportal + CType(anzListe.Item(i), Integer)
            End If
        Next i

        ' The facade line gets the E_X-free total; it is read from FassadeDB.f, not from the temp1
        ' argument.
        ausgabeFassadeinListView(FassadeDB.f, zaehlerportal)

        ausgabestr = ausgabestr + "_____________________________________________________" + Chr(13) + Chr(10)
        ' "00" pads the total to two digits, e.g. 7 gives "07".
        ausgabestr = ausgabestr + zaehlerportal.ToString("00") + "                " + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "=====================================================" + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + Chr(13) + Chr(10)

        ausgabestr = ausgabestr + "PFOSTEN" + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "---------------------------------------------------------------------------------------------------------" + Chr(13) + Chr(10)
        geleichteListe.Clear() : anzListe.Clear()
        ' V elements are grouped by laenge alone, judged by gleichtxt.
        For i = 0 To temp1.V.Count - 1
            For j = 0 To geleichteListe.Count - 1
                If gleichtxt(temp1.V.Item(i).laenge, geleichteListe.Item(j).laenge) Then
                    anzListe.Item(j) = CType(anzListe.Item(j) + 1, Integer)
                    GoTo Label2
                End If
            Next j
            tempV = New Element
            tempV = CType(temp1.V.Item(i), Element)
            geleichteListe.Add(tempV)
            anzListe.Add(CType(1, Integer))
Label2:
        Next i

        For i = 0 To geleichteListe.Count - 1
            ausgabestr = ListeVElementasTxt(CType(geleichteListe.Item(i), Element), ausgabestr, i, CType(anzListe.Item(i), Integer))
            ausgabeVElementinListView(CType(geleichteListe.Item(i), Element), CType(anzListe.Item(i), Integer))
        Next i

        ausgabestr = ausgabestr + "_____________________________________________________" + Chr(13) + Chr(10)
        ' Each element falls into exactly one group, so V.Count equals the sum of the group
        ' counts.
        ausgabestr = ausgabestr + temp1.V.Count.ToString("00") + "                " + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "=====================================================" + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + Chr(13) + Chr(10)

        ausgabestr = ausgabestr + "RIEGEL" + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "---------------------------------------------------------------------------------------------------------" + Chr(13) + Chr(10)
        geleichteListe.Clear() : anzListe.Clear()
        ' H elements are grouped by laenge alone, like the V section.
        For i = 0 To temp1.H.Count - 1
            For j = 0 To geleichteListe.Count - 1
                If gleichtxt(temp1.H.Item(i).laenge, geleichteListe.Item(j).laenge) Then
                    anzListe.Item(j) = CType(anzListe.Item(j) + 1, Integer)
                    GoTo Label3
                End If
            Next j
            tempD = New Element
            tempD = CType(temp1.H.Item(i), Element)
            geleichteListe.Add(tempD)
            anzListe.Add(CType(1, Integer))
Label3:
        Next i

        For i = 0 To geleichteListe.Count - 1
            ausgabestr = ListeHElementasTxt(CType(geleichteListe.Item(i), Element), ausgabestr, i, CType(anzListe.Item(i), Integer))
            ausgabeHElementinListView(CType(geleichteListe.Item(i), Element), CType(anzListe.Item(i), Integer))
        Next i

        ausgabestr = ausgabestr + "_____________________________________________________" + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + temp1.H.Count.ToString("00") + "                " + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "=====================================================" + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + Chr(13) + Chr(10)
        RichTextBoxListe.Text = ausgabestr
        RichTextBoxListe.Refresh()

    End Sub

    ''' <summary>
    ''' Appends one Feld as a text block: a type label chosen by Typ 1 to 4 plus the index y, then
    ''' positions, sizes, divisions, type, the E_U/E_R/E_O/E_l values and the corner points. A Typ
    ''' outside 1 to 4 leaves tmpstr unset, so only the index appears.
    ''' </summary>
    Private Function ausgFeldasTxt(ByRef tempFld As Feld, ByVal ausgabestr As String, ByVal y As Integer) As String

        Dim tmpstr As String

        If tempFld.Typ = 1 Then tmpstr = strTxtListBoxFassade
        If tempFld.Typ = 2 Then tmpstr = strTxtListBoxZeile
        If tempFld.Typ = 3 Then tmpstr = strTxtListBoxSpalte
        If tempFld.Typ = 4 Then tmpstr = strTxtListBoxFeld


        ausgabestr = ausgabestr + tmpstr + CType(y, String) + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + strTxtListBoxPositionV + " : " + tempFld.PositionV.ToString("0") + "  " + strTxtListBoxPositionH + " : " + tempFld.PositionH.ToString("0") + Chr(13) + Chr(10)
        ' "00.000" pads to two integer digits and three decimals, e.g. 2.5 gives "02.500".
        ausgabestr = ausgabestr + strTxtListBoxGroesseV + ": " + tempFld.GroesseV.ToString("00.000") + "  " + strTxtListBoxGroesseH + ": " + tempFld.GroesseH.ToString("00.000") + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + strTxtListBoxTeilungV + ": " + tempFld.TeilungV.ToString("0") + "  " + strTxtListBoxTeilungH + ": " + tempFld.TeilungH.ToString("0") + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + strTxtListBoxElementTyp + ": " + tempFld.ElementTyp + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "E_U: " + tempFld.ElementU.ToString("0") + "  E_R: " + tempFld.ElementR.ToString("0") + _
                        "  E_O: " + tempFld.ElementO.ToString("0") + "  E_l: " + tempFld.ElementL.ToString("0") + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "3: " + tempFld.Pkt(3).x.ToString("00.000") + "  " + tempFld.Pkt(3).y.ToString("00.000") + Chr(9) + _
                                    "2: " + tempFld.Pkt(2).x.ToString("00.000") + "   " + tempFld.Pkt(2).y.ToString("00.000") + Chr(13) + Chr(10)
        ausgabestr = ausgabestr + "0: " + tempFld.Pkt(0).x.ToString("00.000") + "  " + tempFld.Pkt(0).y.ToString("00.000") + Chr(9) + _
                                    "1: " + tempFld.Pkt(1).x.ToString("00.000") + "   " + tempFld.Pkt(1).y.ToString("00.000") + Chr(13) + Chr(10)
        ausgFeldasTxt = ausgabestr
    End Function

    ''' <summary>
    ''' Appends the column headings to the form-level ausgabestr and returns that whole string, not
    ''' just the heading. It has no declared return type, so callers convert the result.
    ''' </summary>
    Private Function ListenKopfasTxt()

        ausgabestr = ausgabestr + strTxtListBoxAnzahl + "     "
        ausgabestr = ausgabestr + strTxtListBoxGroesseV + "       " + strTxtListBoxGroesseH + "        "
        ausgabestr = ausgabestr + strTxtListBoxFlaeche + "        "
        ausgabestr = ausgabestr + strTxtListBoxElementTyp + Chr(13) + Chr(10) + Chr(13) + Chr(10)
        ListenKopfasTxt = ausgabestr

    End Function

    ''' <summary>
    ''' Columns are count, GroesseH, GroesseV, area and type caption. The caption is the Text of the
    ''' checkbox matching the type code, so a type outside these nine codes, such as E_X, gets no
    ''' type column.
    ''' </summary>
    Public Sub ausgabeFeldinListView(ByVal tempfld As Feld, ByVal anz As Integer)

        Dim lvi As ListViewItem = ListViewFelder.Items.Add(anz.ToString("##0"))

        lvi.SubItems.Add(tempfld.GroesseH.ToString("##0.000"))
        lvi.SubItems.Add(tempfld.GroesseV.ToString("##0.000"))
        ' Example: GroesseV 1.25 and GroesseH 2 give area 2.5, shown as "02.500".
        lvi.SubItems.Add((tempfld.GroesseV * tempfld.GroesseH).ToString("00.000"))
        If tempfld.ElementTyp = "E_GL" Then lvi.SubItems.Add(CheckBoxEGL.Text)
        If tempfld.ElementTyp = "E_PA" Then lvi.SubItems.Add(CheckBoxEPA.Text)
        If tempfld.ElementTyp = "E_FL" Then lvi.SubItems.Add(CheckBoxEFL.Text)
        If tempfld.ElementTyp = "E_FR" Then lvi.SubItems.Add(CheckBoxEFR.Text)
        If tempfld.ElementTyp = "E_FK" Then lvi.SubItems.Add(CheckBoxEFK.Text)
        If tempfld.ElementTyp = "E_FS" Then lvi.SubItems.Add(CheckBoxEFS.Text)
        If tempfld.ElementTyp = "E_TL" Then lvi.SubItems.Add(CheckBoxETL.Text)
        If tempfld.ElementTyp = "E_TR" Then lvi.SubItems.Add(CheckBoxETR.Text)
        If tempfld.ElementTyp = "E_T2" Then lvi.SubItems.Add(CheckBoxET2.Text)

    End Sub

    ''' <summary>
    ''' Same count, size and area columns as ausgabeFeldinListView but without a type; ausgabeListe
    ''' passes the E_X-free field total as anz.
    ''' </summary>
    Public Sub ausgabeFassadeinListView(ByVal tempfld As Feld, ByVal anz As Integer)

        Dim lvi As ListViewItem = ListViewFassade.Items.Add(anz.ToString("##0"))

        lvi.SubItems.Add(tempfld.GroesseH.ToString("##0.000"))
        lvi.SubItems.Add(tempfld.GroesseV.ToString("##0.000"))
        lvi.SubItems.Add((tempfld.GroesseV * tempfld.GroesseH).ToString("00.000"))

    End Sub

#End Region
#End Region
#End Region

End Class
