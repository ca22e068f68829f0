' Handlers on the facade form that highlight out-of-range elements and profiles, redraw the
' drawing when display options change, move the selection with the position spinners, and store
' typed horizontal sizes. They share drwAktElements, the list of highlighted element indices,
' which the spinner handlers copy into a local list before clearing and rebuilding it so
' redrawAktElements can repaint the old selection. Every handler except ButtonShowCritical runs
' only while UserCall is True and sets it False until it finishes, so control changes made inside
' a handler do not set off the other guarded handlers.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.Win32
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flags each glass or panel (E_GL, E_PA), E_T* and E_F* element whose horizontal or vertical
    ''' size is outside its type's limits, then circles each V and H profile whose length is out of
    ''' range. For each element it builds a direction pair, -1 for too small and 1 for too large per
    ''' axis, and passes it to markiereFeld.
    ''' </summary>
    Private Sub ButtonShowCritical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonShowCritical.Click
        Dim i, f, ie, z As Integer
        Dim me_st As Punkt
        Dim aktAustrittR As Richtung
        Dim akt As Integer
        Dim aktStartZ As Integer
        Dim vhdB As Integer
        Dim drwAktList As New ArrayList
        For i = 0 To drwAktElements.Count - 1
            akt = CInt(drwAktElements.Item(i))
            drwAktList.Add(akt)
        Next
        ' The selection is rebuilt from scratch, and the Contains checks add each flagged element
        ' index only once, however many limits it breaks.
        drwAktElements.Clear()
        For ie = 0 To FassadeDB.E.Count - 1
            ' The direction is reset for each element so a value from the previous element never
            ' reaches markiereFeld; within one axis a later check overwrites an earlier one.
            aktAustrittR.H = 0
            aktAustrittR.V = 0
            If FassadeDB.E.Item(ie).elementtyp = "E_GL" Or FassadeDB.E.Item(ie).elementtyp = "E_PA" Then
                If FassadeDB.E.Item(ie).groesseh < EGLmin Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.H = -1
                End If
                If FassadeDB.E.Item(ie).groesseh >= EGLmax Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.H = 1
                End If
                If FassadeDB.E.Item(ie).groessev < EGLmin Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.V = -1
                End If
                If FassadeDB.E.Item(ie).groessev >= EGLmax Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.V = 1
                End If
                ' Aspect check on the longer side: with groessev 1500 and groesseh 500 the ratio
                ' is 3, so if EGLverh is 3 or less the element is flagged with H -1 and V 1,
                ' replacing any directions set by the size checks.
                If FassadeDB.E.Item(ie).groessev / FassadeDB.E.Item(ie).groesseh >= 1 Then
                    If FassadeDB.E.Item(ie).groessev / FassadeDB.E.Item(ie).groesseh >= EGLverh Then
                        If drwAktElements.Contains(ie) = False Then
                            drwAktElements.Add(ie)
                        End If
                        aktAustrittR.H = -1
                        aktAustrittR.V = 1
                    End If
                Else
                    ' Here the element is wider than tall, so the inverse ratio is tested and the
                    ' direction flips to H 1, V -1.
                    If FassadeDB.E.Item(ie).groesseh / FassadeDB.E.Item(ie).groessev >= EGLverh Then
                        If drwAktElements.Contains(ie) = False Then
                            drwAktElements.Add(ie)
                        End If
                        aktAustrittR.H = 1
                        aktAustrittR.V = -1
                    End If
                End If
                ' markiereFeld is called only when at least one axis got a direction; an element
                ' can be in the list yet not marked if no direction was set.
                If aktAustrittR.H <> 0 Or aktAustrittR.V <> 0 Then markiereFeld(ie, aktAustrittR)
            End If
            If FassadeDB.E.Item(ie).ElementTyp.StartsWith("E_T") Then
                If FassadeDB.E.Item(ie).groesseh < Tminx Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.H = -1
                End If
                If FassadeDB.E.Item(ie).groessev < Tminy Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.V = -1
                End If
                ' E_T2 elements may be twice as wide: with Tmaxx 1000 an E_T2 of width 1999
                ' passes, while any other E_T type is flagged from 1000 on.
                If FassadeDB.E.Item(ie).ElementTyp <> "E_T2" Then
                    If FassadeDB.E.Item(ie).groesseh >= Tmaxx Then
                        If drwAktElements.Contains(ie) = False Then
                            drwAktElements.Add(ie)
                        End If
                        aktAustrittR.H = 1
                    End If
                Else
                    If FassadeDB.E.Item(ie).groesseh >= 2 * Tmaxx Then
                        If drwAktElements.Contains(ie) = False Then
                            drwAktElements.Add(ie)
                        End If
                        aktAustrittR.H = 1
                    End If
                End If
                If FassadeDB.E.Item(ie).groessev >= Tmaxy Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.V = 1
                End If
                If aktAustrittR.H <> 0 Or aktAustrittR.V <> 0 Then markiereFeld(ie, aktAustrittR)
            End If
            ' E_F elements share one minimum, Fmin, for both axes but have separate maxima.
            If FassadeDB.E.Item(ie).ElementTyp.StartsWith("E_F") Then
                If FassadeDB.E.Item(ie).groesseh < Fmin Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.H = -1
                End If
                If FassadeDB.E.Item(ie).groessev < Fmin Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.V = -1
                End If
                If FassadeDB.E.Item(ie).groesseh >= Fmaxx Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.H = 1
                End If
                If FassadeDB.E.Item(ie).groessev >= Fmaxy Then
                    If drwAktElements.Contains(ie) = False Then
                        drwAktElements.Add(ie)
                    End If
                    aktAustrittR.V = 1
                End If
                If aktAustrittR.H <> 0 Or aktAustrittR.V <> 0 Then markiereFeld(ie, aktAustrittR)
            End If
        Next
        drwAktList.Clear()
        ' fugeV is saved and held at 0 while the profiles are drawn, then restored before the
        ' handler ends, so the setting itself is left unchanged.
        vhdB = fugeV
        fugeV = 0
        For z = 0 To FassadeDB.V.Count - 1
            ' A length equal to the maximum counts as out of range: with VPRmax 6000 a length of
            ' 6000 is flagged and 5999 is not.
            If FassadeDB.V.Item(z).laenge < VPRmin Or FassadeDB.V.Item(z).laenge >= VPRmax Then
                me_st = holedrwMitte(z, "V")
                zeichneVElement(z, brakt)
                ' Three concentric circles of diameter 30, 36 and 42; each offset is half the
                ' diameter, so all are centred on the midpoint from holedrwMitte.
                oGrafik.DrawEllipse(pnakt, CInt(me_st.x - 15), CInt(me_st.y - 15), 30, 30)
                oGrafik.DrawEllipse(pnakt, CInt(me_st.x - 18), CInt(me_st.y - 18), 36, 36)
                oGrafik.DrawEllipse(pnakt, CInt(me_st.x - 21), CInt(me_st.y - 21), 42, 42)
            End If
        Next
        For f = 0 To FassadeDB.H.Count - 1
            If FassadeDB.H.Item(f).laenge < HPRmin Or FassadeDB.H.Item(f).laenge >= HPRmax Then
                me_st = holedrwMitte(f, "H")
                zeichneHElement(f, brakt)
                oGrafik.DrawEllipse(pnakt, CInt(me_st.x - 15), CInt(me_st.y - 15), 30, 30)
                oGrafik.DrawEllipse(pnakt, CInt(me_st.x - 18), CInt(me_st.y - 18), 36, 36)
                oGrafik.DrawEllipse(pnakt, CInt(me_st.x - 21), CInt(me_st.y - 21), 42, 42)
            End If
        Next
        fugeV = vhdB
        ' Focus() returns a Boolean, kept in fokus; the call moves keyboard focus to the OK
        ' button.
        fokus = ButtonOK.Focus
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Redraws the whole facade with Zeichne and shows the finished text while the raster option
    ''' changes, with the wait cursor shown during the redraw.
    ''' </summary>
    Private Sub RadioButtonRaster_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButtonRaster.CheckedChanged
        If UserCall = True Then
            UserCall = False
            System.Windows.Forms.Cursor.Current = waitcursor
            Zeichne(FassadeDB)
            LabelProgress.Text = strProgressTextFertig
            LabelProgress.Refresh()
            System.Windows.Forms.Cursor.Current = normalcursor
            UserCall = True
            fokus = ButtonOK.Focus
        End If
    End Sub
    ''' <summary>
    ''' Same redraw sequence as the raster option, run when the RadioButtonScV choice changes.
    ''' </summary>
    Private Sub RadioButtonScV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonScV.CheckedChanged
        If UserCall = True Then
            UserCall = False
            System.Windows.Forms.Cursor.Current = waitcursor
            Zeichne(FassadeDB)
            LabelProgress.Text = strProgressTextFertig
            LabelProgress.Refresh()
            System.Windows.Forms.Cursor.Current = normalcursor
            UserCall = True
            fokus = ButtonOK.Focus
        End If
    End Sub
    ''' <summary>
    ''' Same full redraw, run when CheckBoxZS is toggled.
    ''' </summary>
    Private Sub CheckBoxZS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxZS.CheckedChanged
        If UserCall = True Then
            UserCall = False
            System.Windows.Forms.Cursor.Current = waitcursor
            Zeichne(FassadeDB)
            LabelProgress.Text = strProgressTextFertig
            LabelProgress.Refresh()
            System.Windows.Forms.Cursor.Current = normalcursor
            UserCall = True
            fokus = ButtonOK.Focus
        End If
    End Sub
    ''' <summary>
    ''' Same full redraw, run when CheckBoxDrwHVNr is toggled.
    ''' </summary>
    Private Sub CheckBoxDrwHVNr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxDrwHVNr.CheckedChanged
        If UserCall = True Then
            UserCall = False
            System.Windows.Forms.Cursor.Current = waitcursor
            Zeichne(FassadeDB)
            LabelProgress.Text = strProgressTextFertig
            LabelProgress.Refresh()
            System.Windows.Forms.Cursor.Current = normalcursor
            UserCall = True
            fokus = ButtonOK.Focus
        End If
    End Sub
    ''' <summary>
    ''' Horizontal spinner: in facade mode it stores both spinner values, in column mode it selects
    ''' every member of the chosen column, and in field mode it steps one field left or right within
    ''' the current row. Several modes can be active together, and each adds to the same list.
    ''' </summary>
    Private Sub NumericUpDownEPositionH_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownEPositionH.ValueChanged
        Dim drwAktList As New ArrayList
        Dim i, f, a, pos, posFeld As Integer
        Dim FeldRef, FeldRefneu, FeldRefAkt As New Feld
        Dim akt, aktList As Integer
        If UserCall = True Then
            UserCall = False
            For i = 0 To drwAktElements.Count - 1
                akt = CInt(drwAktElements.Item(i))
                drwAktList.Add(akt)
            Next
            ' Summing is switched off whenever the selection moves.
            CheckBoxSumme.Checked = False
            chkSumme = False
            drwAktElements.Clear()
            If ChkFassade Then
                FPositionH = NumericUpDownEPositionH.Value
                FPositionV = NumericUpDownEPositionV.Value
            End If
            If ChkSpalte Then
                pos = NumericUpDownEPositionH.Value
                ' The spinner value is used directly as an index into FassadeDB.S, so it must lie
                ' within the column list.
                For f = 0 To FassadeDB.S.Item(pos).member.count - 1
                    akt = CInt(FassadeDB.S.Item(pos).member.item(f))
                    drwAktElements.Add(akt)
                Next
                ladePanelSpalte(pos)
            End If
            If ChkFeld Then
                EPositionV = NumericUpDownEPositionV.Value
                ' pos is the stored EPositionH, not the new spinner value; the loop finds the
                ' index within row a of the field whose PositionH equals it. If none matches,
                ' posFeld stays 0 and the first field of the row is used.
                pos = EPositionH
                a = EPositionV
                'finde position der Elemente...
                For f = 0 To FassadeDB.Z.Item(a).member.count - 1
                    i = FassadeDB.Z.Item(a).member(f)
                    FeldRef = FassadeDB.E.Item(i)
                    If FeldRef.PositionH = pos Then
                        'feld gefunden, content zurückgeben....
                        posFeld = f
                    End If
                Next
                ' The spinner only gives the direction; the step is always one field, clamped at
                ' the row ends. Example: row members 7, 8, 9 with the stored field at index 1; an
                ' increase selects 9, and a further increase stays on 9.
                If NumericUpDownEPositionH.Value > EPositionH Then
                    'auf naechstes feld weitergehen....
                    If posFeld < FassadeDB.Z.Item(a).member.count - 1 Then posFeld = posFeld + 1
                End If
                If NumericUpDownEPositionH.Value < EPositionH Then
                    'auf naechstes feld weitergehen....
                    If posFeld > 0 Then posFeld = posFeld - 1
                End If
                ' The chosen element becomes the only field in the selection, and its data is
                ' loaded into the panel.
                akt = FassadeDB.Z.Item(a).member(posFeld)
                aktList = akt
                drwAktElements.Add(aktList)
                ladePanelFeld(aktList)
            End If
            ' The old selection copied at the start is passed so those elements can be repainted
            ' before the picture box refreshes.
            redrawAktElements(drwAktList)
            PictureBox1.Refresh()
            Drawing = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' Vertical spinner, the mirror of the horizontal one: row mode selects every member of the
    ''' chosen row, and field mode steps up or down within the current column.
    ''' </summary>
    Private Sub NumericUpDownEPositionV_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownEPositionV.ValueChanged
        Dim drwAktList As New ArrayList
        Dim i, f, a, pos, posFeld As Integer
        Dim akt, aktList As Integer
        Dim FeldRef, FeldRefneu, FeldRefAkt As New Feld
        If UserCall = True Then
            UserCall = False
            For i = 0 To drwAktElements.Count - 1
                akt = CInt(drwAktElements.Item(i))
                drwAktList.Add(akt)
            Next
            CheckBoxSumme.Checked = False
            chkSumme = False
            drwAktElements.Clear()
            If ChkFassade Then
                FPositionH = NumericUpDownEPositionH.Value
                FPositionV = NumericUpDownEPositionV.Value
            End If
            If ChkZeile Then
                a = NumericUpDownEPositionV.Value
                For f = 0 To FassadeDB.Z.Item(a).member.count - 1
                    akt = CInt(FassadeDB.Z.Item(a).member.item(f))
                    drwAktElements.Add(akt)
                Next
                ladePanelZeile(a)
            End If
            If ChkFeld Then
                ' Here the horizontal position is taken from the spinner, and column pos is
                ' searched for the field whose PositionV equals the stored EPositionV.
                EPositionH = NumericUpDownEPositionH.Value
                pos = EPositionH
                a = EPositionV
                'finde position der Elemente...
                For f = 0 To FassadeDB.S.Item(pos).member.count - 1
                    i = FassadeDB.S.Item(pos).member(f)
                    FeldRef = FassadeDB.E.Item(i)
                    If FeldRef.PositionV = a Then
                        'feld gefunden, content zurückgeben....
                        posFeld = f
                    End If
                Next
                ' The comparison against the stored vertical position gives the direction; posFeld
                ' moves by one and stays within the column's member count.
                If NumericUpDownEPositionV.Value > EPositionV Then
                    'auf naechstes feld weitergehen....
                    If posFeld < FassadeDB.S.Item(pos).member.count - 1 Then posFeld = posFeld + 1
                End If
                If NumericUpDownEPositionV.Value < EPositionV Then
                    'auf naechstes feld weitergehen....
                    If posFeld > 0 Then posFeld = posFeld - 1
                End If
                akt = FassadeDB.S.Item(pos).member(posFeld)
                aktList = akt
                drwAktElements.Add(aktList)
                ladePanelFeld(aktList)
            End If
            redrawAktElements(drwAktList)
            PictureBox1.Refresh()
            Drawing = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' Writes the filtered number from the size box to the facade, column or field width, depending
    ''' on the active mode; when NumFilter returns an empty string, no value changes.
    ''' </summary>
    Private Sub TextBoxEGroesseH_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEGroesseH.TextChanged
        If UserCall = True Then
            UserCall = False
            If ChkFassade = True Then
                If NumFilter(TextBoxEGroesseH.Text) = "" Then
                Else
                    FGroesseH = NumFilter(TextBoxEGroesseH.Text)
                    ' A zero total width also zeroes the rest size and its text box, so the
                    ' division below uses no leftover rest.
                    If FGroesseH = 0 Then
                        FTlgGroesseRestH = 0
                        TextBoxTeilungRestH.Text = 0
                    End If
                    NumericUpDownETeilungH.Text = FTeilungH
                    ' With RadioButtonHTeilungM checked the rest is subtracted on both sides:
                    ' width 6000, rest 300, 4 divisions gives (6000 - 600) / 4 = 1350; otherwise
                    ' (6000 - 300) / 4 = 1425.
                    If RadioButtonHTeilungM.Checked = True Then FTlgGroesseH = (FGroesseH - 2 * FTlgGroesseRestH) / FTeilungH Else FTlgGroesseH = (FGroesseH - FTlgGroesseRestH) / FTeilungH
                    TextBoxTeilungsGroesseH.Text = FTlgGroesseH
                End If
            End If
            If ChkSpalte = True Then
                If NumFilter(TextBoxEGroesseH.Text) = "" Then
                Else
                    SGroesseH = NumFilter(TextBoxEGroesseH.Text)
                End If
            End If
            If ChkFeld = True Then
                If NumFilter(TextBoxEGroesseH.Text) = "" Then
                Else
                    EGroesseH = NumFilter(TextBoxEGroesseH.Text)
                End If
            End If
            ' The changed flag is set even when the text filtered to nothing and no size was
            ' stored.
            GroesseHgeaendert = True
            UserCall = True
        End If
    End Sub

#Region " Windows Form Designer generated code "

#End Region

End Class
