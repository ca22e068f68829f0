' Builds the vertical elements of a facade from its fields. Each field in E has four corners, and
' each field's left edge (pkt(0) to pkt(3)) and right edge (pkt(1) to pkt(2)) carry a marker,
' Elementl or Elementr, where -1 means no vertical element has claimed that edge yet. A first pass
' starts a new element at every unclaimed left edge, and a second pass does the same at every
' unclaimed right edge. Each pass follows chains of fields that touch through shared corners until
' randpunkt reports True, and every chained edge gets the element's index. Because the first pass
' claims right edges, it must run before the second, which skips any edge already claimed.
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds temp1.V completely. The index written into a field's Elementl or Elementr is the
    ''' position in temp1.V of the element that covers that edge, and the final loop copies that
    ''' index into each element's position.
    ''' </summary>
    Sub erzeugeVElemente(ByRef temp1 As Fassade)
        Dim a As Element
        Dim f, g As Integer
        Dim pos As Integer

        Dim feld As New Feld
        Dim punkt1 As New Punkt, punkt2 As New Punkt
        ' Holds one ElementV per field, carrying the field's index and a copy of its first corner,
        ' so the fields can be sorted without reordering E.
        Dim hilfspunkte As System.Collections.ArrayList
        ' After sorting, posi(k) is the index in E of the k-th sorted field.
        Dim posi As System.Collections.ArrayList

        '                    *-----------------------------------*
        '                    *  Hilfspunkte für Geraden erzeugen *
        '                    *-----------------------------------*

        hilfspunkte = New System.Collections.ArrayList			'ArrayListe für Hilfspunkte'
        posi = New System.Collections.ArrayList
        hilfspunkte.Clear()
        Dim m As ElementV
        Dim n As Integer

        For n = 0 To temp1.E.Count - 1								 ' Schleife für alle Geraden im Element '
            m = New ElementV
            m.Position = n
            m.Pkt(0).x = temp1.E(n).pkt(0).x
            m.Pkt(0).y = temp1.E(n).pkt(0).y
            hilfspunkte.Add(m)
        Next
        ' The order comes from ElementV's own comparison. For example, if sorting yields positions
        ' 2, 0, 1, then posi = [2, 0, 1] and posi.IndexOf(0) = 1.
        hilfspunkte.Sort()
        posi.Clear()
        For n = 0 To hilfspunkte.Count - 1
            posi.Add(hilfspunkte(n).position)
        Next

        ' V is emptied so that zaeler, counted from 0, always equals the index the next added
        ' element receives.
        temp1.V.Clear()

        ' Suchalgorithmus für vertikale Elemente '
        Dim poskopie As New Element
        Dim poskopie2 As New Element
        Dim q1 As New Element

        'Prüfungsschleife für alle geraden in einem Bild'
        For f = 0 To temp1.E.Count - 1
            If temp1.E(f).Elementl >= 0 Then
                temp1.E(f).Elementl = -1
            End If
            If temp1.E(f).Elementr >= 0 Then
                temp1.E(f).Elementr = -1
            End If
        Next

        ' Equals temp1.V.Count at every Add, so it is the index stored in the markers of every
        ' edge claimed for the current element.
        Dim zaeler As Integer = 0
        For f = 0 To temp1.E.Count - 1
            ' g is f's rank in the sorted order. The chain searches below use it as the offset
            ' where their scan of posi begins.
            g = posi.IndexOf(f)
            ' Only a left edge that no earlier chain has claimed starts a new element.
            If temp1.E(f).Elementl = -1 Then			'Punkt darf noch nicht bearbeitet sein'
                a = New Element  								'Es wird für jeden neuen Punkt ein Element erzeugt'
                punkt1 = temp1.E(f).Pkt(0)
                punkt2 = temp1.E(f).Pkt(3)
                a.pkt(0) = punkt1
                a.pkt(1) = punkt2
                ' The seed element is f's own left edge, with its length taken as the y difference
                ' of its corners.
                a.Laenge = (temp1.E(f).pkt(3).y - temp1.E(f).pkt(0).y)
                a.Typ = VTyp
                temp1.E(f).Elementl = zaeler

                'hier wird die verlängerung in +y-richtung durchgeführt'
                Dim richt As Richtung
                ' The chain from pkt(3) runs only if randpunkt reports False for this point in
                ' both directions, first (V=0, H=-1) and then (V=1, H=0).
                richt.V = 0 : richt.H = -1	  ' Falls kein Randpunkt im bild, immer punkt(3) des verlängerungsfeldes'
                If Not randpunkt(temp1.E(f).pkt(3), richt) Then
                    richt.V = 1 : richt.H = 0    ' Es wird die richtung bestimmt, ob Randpunkt auf diagonaler'
                    If Not randpunkt(temp1.E(f).pkt(3), richt) Then
                        punkt2 = temp1.E(f).pkt(3)
                        Dim c1, c2, c3 As Integer

' Each match jumps back here and rescans from c1 = 0. A match changes one Elementr from -1 to
' zaeler, so there are at most E.Count restarts. A scan with no match falls through to fertig2.
nochmall1:

                        For c1 = 0 To temp1.E.Count - 1
                            ' Rotates through posi backwards from f's rank. For example, with
                            ' Count = 5 and g = 1, c2 runs 3, 4, 0, 1, 2, so each sorted entry is
                            ' visited once.
                            c2 = c1 - g - 1	'c2 beschreibt die richtung, in der gesucht wird'
                            If c2 < 0 Then
                                c2 = c2 + posi.Count
                            End If
                            c3 = posi.Item(c2)
                            If temp1.E(c3).pkt(1).x = punkt2.x And temp1.E(c3).pkt(1).y = punkt2.y Then
                                If temp1.E(c3).Elementr = -1 Then
                                    ' Each match builds a fresh candidate from a's start to the
                                    ' newest corner reached. After the chain, poskopie2 spans the
                                    ' whole run and its Laenge is end.y minus a.pkt(0).y.
                                    poskopie2 = New Element
                                    poskopie2.pkt(0) = a.pkt(0)
                                    poskopie2.pkt(1) = temp1.E(c3).pkt(2)
                                    poskopie2.Laenge = (temp1.E(c3).pkt(2).y - a.pkt(0).y)
                                    poskopie2.Typ = VTyp
                                    temp1.E(c3).Elementr = zaeler  'wird für die senkrechte Gerade des Elementes abgespeichert'
                                    punkt2 = temp1.E(c3).pkt(2)
                                    richt.V = 1 : richt.H = 0
                                    ' The chain ends when the new end corner is one where
                                    ' randpunkt reports True. Otherwise the search goes on from
                                    ' that corner.
                                    If randpunkt(punkt2, richt) Then GoTo fertig2
                                    GoTo nochmall1
                                End If
                            End If
                        Next
fertig2:
                    End If
                End If

                '        'hier wird die verlängerung in -y-richtung durchgeführt'
                richt.V = 0 : richt.H = -1
                ' Second chain, which starts at f's pkt(0) and collects its result in q1. It looks
                ' for a free right edge whose pkt(1) equals the current corner.
                If Not randpunkt(temp1.E(f).pkt(0), richt) Then
                    punkt2 = temp1.E(f).pkt(0)
                    Dim c1, c2, c3 As Integer

nochmall2:
                    For c1 = 0 To temp1.E.Count - 1
                        c2 = c1 - g - 1	'c2 beschreibt die richtung, in der gesucht wird'
                        If c2 < 0 Then
                            c2 = c2 + posi.Count
                        End If
                        c3 = posi.Item(c2)

                        If temp1.E(c3).pkt(1).x = punkt2.x And temp1.E(c3).pkt(1).y = punkt2.y Then
                            If temp1.E(c3).Elementr = -1 Then
                                q1 = New Element
                                q1.pkt(0) = a.pkt(0)
                                q1.pkt(1) = temp1.E(c3).pkt(2)

                                q1.Laenge = (temp1.E(c3).pkt(2).y - a.pkt(0).y)
                                q1.Typ = VTyp
                                temp1.E(c3).Elementr = zaeler  'wird für die senkrechte Gerade des Elementes abgespeichert'
                                punkt2 = temp1.E(c3).pkt(2)
                                richt.V = 1 : richt.H = 0
                                If randpunkt(punkt2, richt) Then GoTo fertig5
                                GoTo nochmall2

                            End If
                        End If
                    Next
fertig5:
                End If

                'hier wird die verlängerung nach oben für das vertikale element durchgeführt'
                richt.V = 1 : richt.H = 0
                If Not randpunkt(temp1.E(f).pkt(3), richt) Then
                    punkt2 = temp1.E(f).pkt(3)
                    Dim c1, c2, c3 As Integer

nochmall3:
                    For c1 = 0 To temp1.E.Count - 1
                        ' Forward rotation that starts just after f's rank. With Count = 5 and g =
                        ' 1, c2 runs 2, 3, 4, 0, 1, so f's own entry comes last.
                        c2 = c1 + g + 1	'c2 beschreibt die richtung, in der gesucht wird'
                        If c2 > posi.Count - 1 Then
                            c2 = c2 - posi.Count
                        End If
                        c3 = posi.Item(c2)

                        If temp1.E(c3).pkt(0).x = punkt2.x And temp1.E(c3).pkt(0).y = punkt2.y Then
                            ' Claiming the left edge here means that field will not start an
                            ' element of its own when the outer loop reaches it.
                            If temp1.E(c3).Elementl = -1 Then
                                poskopie = New Element
                                poskopie.pkt(0) = a.pkt(0)
                                poskopie.pkt(1) = temp1.E(c3).pkt(3)
                                poskopie.Laenge = (temp1.E(c3).pkt(3).y - a.pkt(0).y)
                                poskopie.Typ = VTyp
                                temp1.E(c3).ElementL = zaeler  'wird für die senkrechte Gerade des Elementes abgespeichert'
                                punkt2 = temp1.E(c3).pkt(3)
                                richt.V = 1 : richt.H = 0
                                If randpunkt(punkt2, richt) Then GoTo fertig6
                                GoTo nochmall3
                            End If
                        End If
                    Next
fertig6:
                End If

                '                'Richtigstellung der Länge zwischen allen vertikalen Elementen'
                If (poskopie.Laenge > poskopie2.Laenge) Or (poskopie.Laenge > q1.Laenge) Then
                    a.pkt(0) = poskopie.pkt(0)
                    a.pkt(1) = poskopie.pkt(1)
                    a.Laenge = poskopie.Laenge
                Else
                    If (poskopie2.Laenge > poskopie.Laenge) Or (poskopie2.Laenge > q1.Laenge) Then
                        a.pkt(0) = poskopie2.pkt(0)
                        a.pkt(1) = poskopie2.pkt(1)
                        a.Laenge = poskopie2.Laenge
                    Else
                        If (q1.Laenge > poskopie.Laenge) Or (q1.Laenge > poskopie2.Laenge) Then
                            a.pkt(0) = q1.pkt(0)
                            a.pkt(1) = q1.pkt(1)
                            a.Laenge = q1.Laenge
                        End If
                    End If
                End If

                ' Adding before incrementing keeps zaeler equal to temp1.V.Count.
                temp1.V.Add(a)
                zaeler = zaeler + 1
            End If
            ' The lengths are reset outside the If, for every f, so a candidate built for an
            ' earlier field takes part in the next comparison only with length 0.
            poskopie.Laenge = 0
            poskopie2.Laenge = 0
            q1.Laenge = 0
        Next


        ' Second pass over right edges that neither first-pass chains nor earlier second-pass
        ' chains have claimed. It numbers on from where the first pass stopped.
        For f = 0 To temp1.E.Count - 1
            g = posi.IndexOf(f)
            If (temp1.E(f).Elementr = -1) Then			'Punkt darf noch nicht bearbeitet sein'
                a = New Element  								'Es wird für jeden neuen Punkt ein Element erzeugt'
                punkt1 = temp1.E(f).pkt(1)
                punkt2 = temp1.E(f).pkt(2)
                a.pkt(0) = punkt1
                a.pkt(1) = punkt2
                ' The seed is f's right edge, from pkt(1) to pkt(2).
                a.Laenge = (temp1.E(f).pkt(2).y - temp1.E(f).pkt(1).y)
                a.Typ = VTyp
                temp1.E(f).Elementr = zaeler
                Dim richt As Richtung

                'Hier wird die Verlängerung des punktes1 in x-Richtung durchgeführt'

                richt.V = 0 : richt.H = 1
                ' Chain into q1, used only if randpunkt reports False for pkt(1) in direction
                ' (V=0, H=1). It follows free left edges whose pkt(0) equals the current corner.
                If Not randpunkt(temp1.E(f).pkt(1), richt) Then
                    punkt2 = temp1.E(f).pkt(1)
                    Dim c1, c2, c3 As Integer

nochmall4:
                    For c1 = 0 To temp1.E.Count - 1
                        c2 = c1 + g + 1
                        If c2 > posi.Count - 1 Then
                            c2 = c2 - posi.Count
                        End If
                        c3 = posi.Item(c2)
                        If (temp1.E(c3).pkt(0).x = punkt2.x) And (temp1.E(c3).pkt(0).y = punkt2.y) Then
                            If (temp1.E(c3).Elementl = -1) Then
                                q1 = New Element
                                q1.pkt(0) = a.pkt(0)
                                q1.pkt(1) = temp1.E(c3).pkt(3)
                                q1.Laenge = (temp1.E(c3).pkt(3).y - a.pkt(0).y)
                                q1.Typ = VTyp
                                temp1.E(c3).Elementl = zaeler
                                punkt2 = temp1.E(c3).pkt(3)
                                richt.V = 1 : richt.H = 0
                                If randpunkt(punkt2, richt) Then GoTo fertig12
                                GoTo nochmall4
                            End If
                        End If
                    Next
fertig12:
                End If

                '                'Hier wird die Verlängerung von punkt2 in x-Richtung durchgeführt'
                richt.V = 1 : richt.H = 0
                ' Chain into poskopie from pkt(2). It follows free right edges whose pkt(1) equals
                ' the current corner and claims their Elementr.
                If Not randpunkt(temp1.E(f).pkt(2), richt) Then
                    punkt2 = temp1.E(f).pkt(2)
                    Dim c1, c2, c3 As Integer

nochmall5:
                    For c1 = 0 To temp1.E.Count - 1
                        c2 = c1 + g + 1
                        If c2 > posi.Count - 1 Then
                            c2 = c2 - posi.Count
                        End If
                        c3 = posi.Item(c2)
                        If (temp1.E(c3).pkt(1).x = punkt2.x) And (temp1.E(c3).pkt(1).y = punkt2.y) Then
                            If (temp1.E(c3).Elementr = -1) Then
                                poskopie = New Element
                                poskopie.pkt(0) = a.pkt(0)
                                poskopie.pkt(1) = temp1.E(c3).pkt(2)
                                poskopie.Laenge = (temp1.E(c3).pkt(2).y - a.pkt(0).y)
                                poskopie.Typ = VTyp
                                temp1.E(c3).Elementr = zaeler
                                punkt2 = temp1.E(c3).pkt(2)
                                richt.V = 1 : richt.H = 0
                                If randpunkt(punkt2, richt) Then GoTo fertig13
                                GoTo nochmall5
                            End If
                        End If
                    Next
fertig13:
                End If

                richt.V = 0 : richt.H = 1
                ' Chain into poskopie2. Its search runs only when both randpunkt checks report
                ' False: for pkt(1) with (V=0, H=1) and for pkt(2) with (V=1, H=0).
                If Not randpunkt(temp1.E(f).pkt(1), richt) Then
                    'hier wird die verlängerung in +y-richtung durchgeführt'
                    richt.V = 1 : richt.H = 0 'Es wird die richtung bestimmt, ob Randpunkt auf diagonaler'
                    If Not randpunkt(temp1.E(f).pkt(2), richt) Then
                        punkt2 = temp1.E(f).pkt(2)
                        Dim c1, c2, c3 As Integer

nochmall8:
                        For c1 = 0 To temp1.E.Count - 1
                            c2 = c1 + g + 1	'c2 beschreibt die richtung, in der gesucht wird'
                            If c2 > posi.Count - 1 Then
                                c2 = c2 - posi.Count
                            End If
                            c3 = posi.Item(c2)
                            If temp1.E(c3).pkt(0).x = punkt2.x And temp1.E(c3).pkt(0).y = punkt2.y Then
                                If temp1.E(c3).Elementl = -1 Then
                                    poskopie2 = New Element
                                    poskopie2.pkt(0) = a.pkt(0)
                                    poskopie2.pkt(1) = temp1.E(c3).pkt(3)
                                    poskopie2.Laenge = (temp1.E(c3).pkt(3).y - a.pkt(0).y)
                                    poskopie2.Typ = VTyp
                                    temp1.E(c3).Elementl = zaeler  'wird für die senkrechte Gerade des Elementes abgespeichert'
                                    punkt2 = temp1.E(c3).pkt(3)
                                    richt.V = 1 : richt.H = 0
                                    If randpunkt(punkt2, richt) Then GoTo fertig16
                                    GoTo nochmall8
                                End If
                            End If
                        Next
fertig16:
                    End If

                End If

                'Richtigstellung der Länge zwischen allen vertikalen Elementen'
                If (poskopie.Laenge > poskopie2.Laenge) Or (poskopie.Laenge > q1.Laenge) Then
                    a.pkt(0) = poskopie.pkt(0)
                    a.pkt(1) = poskopie.pkt(1)
                    a.Laenge = poskopie.Laenge
                Else
                    If (poskopie2.Laenge > poskopie.Laenge) Or (poskopie2.Laenge > q1.Laenge) Then
                        a.pkt(0) = poskopie2.pkt(0)
                        a.pkt(1) = poskopie2.pkt(1)
                        a.Laenge = poskopie2.Laenge
                    Else
                        If (q1.Laenge > poskopie.Laenge) Or (q1.Laenge > poskopie2.Laenge) Then
                            a.pkt(0) = q1.pkt(0)
                            a.pkt(1) = q1.pkt(1)
                            a.Laenge = q1.Laenge
                        End If
                    End If
                End If

                temp1.V.Add(a)
                zaeler = zaeler + 1
            End If
            poskopie.Laenge = 0
            poskopie2.Laenge = 0
            q1.Laenge = 0
        Next

        'positionsbezeichnung richtig stellen'
        For pos = 0 To temp1.V.Count - 1
            temp1.V(pos).position = pos
        Next pos

    End Sub

End Class
