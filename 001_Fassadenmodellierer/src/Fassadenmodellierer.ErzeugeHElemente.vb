' Rebuilds the facade's H list by merging chains of E entries whose corners touch into longer
' elements. Each pass over E starts a new Element at an unclaimed entry and follows up to three
' chains of neighbouring entries whose corners coincide. It keeps the longest chain found, and
' marks every entry it takes with the new element's index in Elemento or Elementu. The counter z
' runs across both passes, so every stored index equals the element's position in H. Calls to
' randpunkt with a corner and a direction pair decide whether a chain may start or go on.
Imports System.Math

Partial Public Class Fassadenmodellierer : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' temp1 is changed in place: H is rebuilt, and the Elemento and Elementu fields of its E
    ''' entries are overwritten.
    ''' </summary>
    Public Sub erzeugeHElemente(ByRef temp1 As Fassade)

        Dim temp2 As Feld
        temp2 = New Feld()
        Dim temp4 As New Punkt()
        Dim temp5 As New Punkt()
        Dim temp6 As Richtung

        ' H is rebuilt from empty, so an index z counted from zero matches positions in H.
        temp1.H.Clear()

        Dim temp3, c2, d2, e2 As Element
        Dim i, j As Integer
        c2 = New Element()
        d2 = New Element()
        e2 = New Element()

        ' Clears earlier claims. Only values of zero or more are reset, so an entry holding a
        ' value below -1 keeps it and is skipped by both passes, which only take entries equal to
        ' -1.
        For i = 0 To temp1.E.Count - 1
            If temp1.E(i).Elemento >= 0 Then temp1.E(i).Elemento = -1
            If temp1.E(i).Elementu >= 0 Then temp1.E(i).Elementu = -1
        Next i

        ' Next index into H; it rises once per added element and is shared by both passes.
        Dim z As Integer = 0

        'vertikale Elemente erzeugen
        For i = 0 To temp1.E.Count - 1

            ' Entries already claimed by a chain earlier in this pass are skipped.
            If temp1.E(i).Elementu <> -1 Then GoTo NextW2

            temp3 = New Element()

            'Haupt H-Element erzeugen
            temp4 = temp1.E(i).pkt(0)
            temp5 = temp1.E(i).pkt(1)

            temp3.Pkt(0) = temp4
            temp3.Pkt(1) = temp5
            temp3.Laenge = temp1.E(i).pkt(1).x - temp1.E(i).pkt(0).x
            temp3.Typ = HTyp
            ' The start entry is claimed before the walks, so the forward walk, which tests
            ' Elementu, cannot take it again.
            temp1.E(i).Elementu = z

            ' Direction pair (V=-1, H=0) for randpunkt; a result of zero at pkt(0) lets a chain be
            ' extended from that corner.
            temp6.V = -1
            temp6.H = 0

            If randpunkt(temp1.E(i).pkt(0), temp6) = 0 Then

                temp5 = temp1.E(i).pkt(0)

                ' Each round scans the entries, wrapping backwards from i-1, for one whose pkt(3)
                ' equals temp5 and whose Elemento is still -1. It claims that entry and moves
                ' temp5 to its pkt(2); Continue Do restarts the scan at j = 0. Every step claims
                ' an entry, so the walk ends after at most E.Count steps.
                Do
                    For j = 0 To temp1.E.Count - 1
                        ' Backward wrap: with Count 5 and i = 1, j = 2 gives s = -2, then 3. j =
                        ' Count-1 gives s = i, so the start entry is tested last.
                        Dim s As Integer = i - j - 1
                        If s < 0 Then s = s + temp1.E.Count

                        If temp1.E(s).pkt(3).x = temp5.x And temp1.E(s).pkt(3).y = temp5.y Then
                            If temp1.E(s).Elemento = -1 Then
                                e2 = New Element()
                                ' e2 always spans from the start corner to the latest entry's
                                ' pkt(2) and is replaced on every step, so at the end it holds the
                                ' whole chain, its length being the x distance.
                                e2.Pkt(0) = temp3.Pkt(0)
                                e2.Pkt(1) = temp1.E(s).pkt(2)
                                e2.Laenge = temp1.E(s).pkt(2).x - temp3.Pkt(0).x
                                e2.Typ = HTyp
                                temp1.E(s).Elemento = z

                                temp5 = temp1.E(s).pkt(2)
                                temp6.V = 0
                                temp6.H = 1

                                ' The randpunkt result is used as a Boolean here: any nonzero
                                ' value ends the walk, and zero starts another scan.
                                If randpunkt(temp5, temp6) Then
                                    Exit Do
                                Else
                                    Continue Do
                                End If
                            End If
                        End If
                    Next j
                    ' Reached when a full scan found no unclaimed matching entry.
                    Exit Do
                Loop

            End If

            temp6.V = -1
            temp6.H = 0

            ' The second backward walk, building c2 from pkt(1), only runs when randpunkt returns
            ' zero for pkt(1) with both (-1,0) and (0,1).
            If randpunkt(temp1.E(i).pkt(1), temp6) = 0 Then

                temp6.V = 0
                temp6.H = 1

                If randpunkt(temp1.E(i).pkt(1), temp6) = 0 Then

                    temp5 = temp1.E(i).pkt(1)

                    Do
                        For j = 0 To temp1.E.Count - 1
                            Dim s As Integer = i - j - 1
                            If s < 0 Then s = s + temp1.E.Count

                            If temp1.E(s).pkt(3).x = temp5.x And temp1.E(s).pkt(3).y = temp5.y Then
                                If temp1.E(s).Elemento = -1 Then
                                    c2 = New Element()
                                    c2.Pkt(0) = temp3.Pkt(0)
                                    c2.Pkt(1) = temp1.E(s).pkt(2)
                                    c2.Laenge = temp1.E(s).pkt(2).x - temp3.Pkt(0).x
                                    c2.Typ = HTyp
                                    temp1.E(s).Elemento = z

                                    temp5 = temp1.E(s).pkt(2)
                                    temp6.V = 0
                                    temp6.H = 1

                                    If randpunkt(temp5, temp6) Then
                                        Exit Do
                                    Else
                                        Continue Do
                                    End If

                                End If
                            End If
                        Next j
                        Exit Do
                    Loop

                End If

            End If

            'neues Element von punkt(1) bis unterster punkt verfolgen
            temp6.V = 0
            temp6.H = 1

            ' Forward walk from pkt(1): it matches entries whose pkt(0) equals temp5 and whose
            ' Elementu is still -1, claims them through Elementu and moves along their pkt(1).
            If randpunkt(temp1.E(i).pkt(1), temp6) = 0 Then

                temp5 = temp1.E(i).pkt(1)

                Do
                    For j = 0 To temp1.E.Count - 1
                        ' Forward wrap: with Count 5 and i = 3, j = 2 gives s = 6, then 1.
                        Dim s As Integer = j + i + 1
                        If s > temp1.E.Count - 1 Then s = s - temp1.E.Count

                        If temp1.E(s).pkt(0).x = temp5.x And temp1.E(s).pkt(0).y = temp5.y Then
                            If temp1.E(s).Elementu = -1 Then
                                d2 = New Element()
                                d2.Pkt(0) = temp3.Pkt(0)
                                d2.Pkt(1) = temp1.E(s).pkt(1)
                                d2.Laenge = temp1.E(s).pkt(1).x - temp3.Pkt(0).x
                                d2.Typ = HTyp
                                temp1.E(s).Elementu = z

                                temp5 = temp1.E(s).pkt(1)
                                temp6.V = 0
                                temp6.H = 1

                                If randpunkt(temp5, temp6) Then
                                    Exit Do
                                Else
                                    Continue Do
                                End If
                            End If
                        End If
                    Next j
                    Exit Do

                Loop

            End If

            ' Picks one candidate by Laenge, with c2 winning ties. Example: c2 = 0, d2 = 0, e2 =
            ' 4. The first test fails because c2 is not above 0, the second because d2 is not
            ' above c2, and the third takes e2. If all three are 0, no branch matches and temp3
            ' keeps the start entry's own edge. Entries claimed by losing walks stay marked with
            ' z.
            If c2.Laenge >= d2.Laenge And c2.Laenge >= e2.Laenge And c2.Laenge > 0 Then

                temp3.Pkt(0) = c2.Pkt(0)
                temp3.Pkt(1) = c2.Pkt(1)
                temp3.Laenge = c2.Laenge

            ElseIf d2.Laenge > c2.Laenge And d2.Laenge >= e2.Laenge Then

                temp3.Pkt(0) = d2.Pkt(0)
                temp3.Pkt(1) = d2.Pkt(1)
                temp3.Laenge = d2.Laenge

            ElseIf e2.Laenge > c2.Laenge Or e2.Laenge > d2.Laenge Then

                temp3.Pkt(0) = e2.Pkt(0)
                temp3.Pkt(1) = e2.Pkt(1)
                temp3.Laenge = e2.Laenge

            End If

            ' temp3 lands at index z, the value written into the entries claimed in this
            ' iteration.
            temp1.H.Add(temp3)

            z = z + 1
NextW2:

            ' The candidate objects are reused across iterations, so their lengths are zeroed
            ' here, also after a skip, so that an old chain cannot win the next comparison.
            c2.Laenge = 0
            d2.Laenge = 0
            e2.Laenge = 0

        Next

        'horizontale Elemente erzeugen
        For i = 0 To temp1.E.Count - 1

            ' This pass only takes entries whose Elemento is still -1, which excludes every entry
            ' the first pass claimed through Elemento.
            If temp1.E(i).Elemento <> -1 Then GoTo NextW

            temp3 = New Element()

            'Haupt H-Element erzeugen
            temp4 = temp1.E(i).pkt(3)
            ' The start element here runs from pkt(3) to pkt(2) and is claimed through Elemento; z
            ' continues from the first pass.
            temp5 = temp1.E(i).pkt(2)

            temp3.Pkt(0) = temp4
            temp3.Pkt(1) = temp5
            temp3.Laenge = temp1.E(i).pkt(2).x - temp1.E(i).pkt(3).x
            temp3.Typ = HTyp
            temp1.E(i).Elemento = z

            ' With (V=1, H=0) giving zero at pkt(3), the first walk follows entries forward whose
            ' pkt(0) matches, claims them via Elementu and builds e2 ending at their pkt(1).
            temp6.V = 1
            temp6.H = 0

            'gleiches Element bis obersten rechte Ecke verfolgen
            If randpunkt(temp1.E(i).pkt(3), temp6) = 0 Then

                temp5 = temp1.E(i).pkt(3)

                Do
                    For j = 0 To temp1.E.Count - 1
                        Dim s As Integer = j + i + 1
                        If s > temp1.E.Count - 1 Then s = s - temp1.E.Count

                        If temp1.E(s).pkt(0).x = temp5.x And temp1.E(s).pkt(0).y = temp5.y Then
                            If temp1.E(s).Elementu = -1 Then
                                e2 = New Element()
                                e2.Pkt(0) = temp3.Pkt(0)
                                e2.Pkt(1) = temp1.E(s).pkt(1)
                                ' The length here is taken to the entry's pkt(2).x, while e2's end
                                ' point is its pkt(1).
                                e2.Laenge = temp1.E(s).pkt(2).x - temp3.Pkt(0).x
                                e2.Typ = HTyp
                                temp1.E(s).Elementu = z

                                temp5 = temp1.E(s).pkt(1)
                                temp6.V = 0
                                temp6.H = 1

                                If randpunkt(temp5, temp6) Then
                                    Exit Do
                                Else
                                    Continue Do
                                End If

                            End If
                        End If
                    Next j
                    Exit Do

                Loop

            End If

            temp6.V = 0
            temp6.H = 1

            'gleiches Element bis oberen linken Punkt verfolgen
            If randpunkt(temp1.E(i).pkt(2), temp6) = 0 Then

                temp6.V = 1
                temp6.H = 0

                ' Runs only when randpunkt gives zero for pkt(2) with both (0,1) and (1,0); it
                ' walks forward from pkt(2) through matching pkt(0) corners into c2.
                If randpunkt(temp1.E(i).pkt(2), temp6) = 0 Then

                    temp5 = temp1.E(i).pkt(2)

                    Do
                        For j = 0 To temp1.E.Count - 1

                            Dim s As Integer = i + j + 1
                            If s > temp1.E.Count - 1 Then s = s - temp1.E.Count

                            If temp1.E(s).pkt(0).x = temp5.x And temp1.E(s).pkt(0).y = temp5.y Then
                                If temp1.E(s).Elementu = -1 Then
                                    c2 = New Element()
                                    c2.Pkt(0) = temp3.Pkt(0)
                                    c2.Pkt(1) = temp1.E(s).pkt(1)
                                    c2.Laenge = temp1.E(s).pkt(1).x - temp3.Pkt(0).x
                                    c2.Typ = HTyp
                                    temp1.E(s).Elementu = z

                                    temp5 = temp1.E(s).pkt(1)
                                    temp6.V = 0
                                    temp6.H = 1

                                    If randpunkt(temp5, temp6) Then
                                        Exit Do
                                    Else
                                        Continue Do
                                    End If

                                End If
                            End If
                        Next j
                        Exit Do

                    Loop

                End If

            End If

            temp6.V = 0
            temp6.H = 1

            'gleiches Element bis obersten linken Punkt verfolgen

            If randpunkt(temp1.E(i).pkt(2), temp6) = 0 Then

                temp5 = temp1.E(i).pkt(2)

                Do
                    For j = 0 To temp1.E.Count - 1

                        Dim s As Integer = i + j + 1
                        If s > temp1.E.Count - 1 Then s = s - temp1.E.Count

                        ' The third walk matches pkt(3) corners, claims through Elemento and moves
                        ' along pkt(2) into d2; it needs only the (0,1) check at its start.
                        If temp1.E(s).pkt(3).x = temp5.x And temp1.E(s).pkt(3).y = temp5.y Then
                            If temp1.E(s).Elemento = -1 Then
                                d2 = New Element()
                                d2.Pkt(0) = temp3.Pkt(0)
                                d2.Pkt(1) = temp1.E(s).pkt(2)
                                d2.Laenge = temp1.E(s).pkt(2).x - temp3.Pkt(0).x
                                d2.Typ = HTyp
                                temp1.E(s).Elemento = z

                                temp5 = temp1.E(s).pkt(2)
                                temp6.V = 0
                                temp6.H = 1

                                If randpunkt(temp5, temp6) Then
                                    Exit Do
                                Else
                                    Continue Do
                                End If
                            End If
                        End If
                    Next j
                    Exit Do

                Loop

            End If

            ' Same choice rule as in the first pass: c2 wins ties, and the start edge is kept when
            ' all candidates are zero.
            If c2.Laenge >= d2.Laenge And c2.Laenge >= e2.Laenge And c2.Laenge > 0 Then

                temp3.Pkt(0) = c2.Pkt(0)
                temp3.Pkt(1) = c2.Pkt(1)
                temp3.Laenge = c2.Laenge

            ElseIf d2.Laenge > c2.Laenge And d2.Laenge >= e2.Laenge Then

                temp3.Pkt(0) = d2.Pkt(0)
                temp3.Pkt(1) = d2.Pkt(1)
                temp3.Laenge = d2.Laenge

            ElseIf e2.Laenge > c2.Laenge Or e2.Laenge > d2.Laenge Then

                temp3.Pkt(0) = e2.Pkt(0)
                temp3.Pkt(1) = e2.Pkt(1)
                temp3.Laenge = e2.Laenge

            End If

            temp1.H.Add(temp3)

            z = z + 1
NextW:

            c2.Laenge = 0
            d2.Laenge = 0
            e2.Laenge = 0

        Next

        ' z started at 0 after H was cleared and rose by one per Add, so position i equals the
        ' index stored in the claimed entries' Elemento or Elementu.
        For i = 0 To temp1.H.Count - 1
            temp1.H(i).position = i
        Next

    End Sub

End Class
