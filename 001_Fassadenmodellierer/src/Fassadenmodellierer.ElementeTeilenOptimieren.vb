' Splits horizontal and vertical facade elements wherever a field corner lies strictly inside
' them, renumbers the element lists by group and sub-index, and asks verbindeHElemente and
' verbindeVElemente to join elements at certain end points. The split and optimise routines work
' on the Fassade passed in, while the numbering routines read and rewrite FassadeDB. A split piece
' keeps its parent's Position and gets a running SubPosition, and the numbering routines then turn
' positions into consecutive group numbers with sub-indexes from 0. After any change, every
' routine restarts its scan from the first element with GoTo, so indexes and loop bounds always
' match the current list.
Partial Public Class Fassadenmodellierer

    Inherits System.Windows.Forms.Form

#Region " Elemente Teilen "

    ''' <summary>
    ''' Splits each element of temp1.H at every field whose pkt(0) corner, then pkt(2) corner, has
    ''' the element's y and an x strictly between its start and end. The left part stays at index j
    ''' with its end moved to the field's x, and the right part is appended. Afterwards both parts
    ''' end at the field's x, so the strict comparisons no longer match there, and the restarts come
    ''' to an end. Example: an element from x 0 to 10 with length 10 and a field at x=4 gives
    ''' distanzX 6, so the pieces have lengths 4 and 6.
    ''' </summary>
    Public Sub teileHElemente(ByRef [temp1] As Fassade)
        'Längen anpassen

        'Distanz zwischen Element Start und Feld Start
        Dim [distanzX] As Double
        Dim [j] As Integer
        Dim [pos] As Integer

        'Element
        Dim [ElementStart] As New Punkt
        Dim [ElementEnde] As New Punkt

        'Feld
        Dim [FeldStart] As New Punkt

        'Test
        Dim [dummy1] As Integer
        ' dummy2 is set to 0 only here and never on a restart, so the SubPosition of split pieces
        ' keeps rising across all elements in one call.
        Dim [dummy2] As Integer

        Dim [Feld] As New Feld

        [dummy2] = 0

1:      Dim [Element] As New Element

        ' Jumping to label 1 creates a new Element and enters this loop again at j = 0, with the
        ' bound read again from the list, which has grown.
        For [j] = 0 To temp1.H.Count - 1
            'Element Start und Ende Punkt

            [Element] = CType(temp1.H.Item([j]), Element)
            [ElementStart] = [Element].Pkt(0)
            [ElementEnde] = [Element].Pkt(1)

            'Start und Ende Punkt des anliegenden Feldes

            For [dummy1] = 0 To temp1.E.Count - 1
                [Feld] = CType((temp1.E.Item([dummy1])), Feld)

                If [Feld].pkt(0).y = [ElementStart].y _
                   And ([Feld].pkt(0).x > [ElementStart].x) _
                   And ([Feld].pkt(0).x < [ElementEnde].x) Then

                    'Länge überprüfen
                    'Feld Start x
                    [FeldStart] = (CType(temp1.E.Item([dummy1]), Feld)).pkt(0)

                    'Distanz X zwischen Element Start und Feld Start
                    [distanzX] = [ElementEnde].x - [FeldStart].x

                    'alte [Element] Länge - neue [Element] Länge
                    [Element].Pkt(1).x = [FeldStart].x
                    ' The new length is the stored old length minus the cut-off part, not a value
                    ' worked out from the moved coordinates.
                    [Element].Laenge = CDbl(temp1.H.Item([j]).laenge) - [distanzX]

                    [pos] = [Element].Position

                    'Anpassung des Elements in der Liste
                    temp1.H.RemoveAt([j])
                    ' Removing and inserting at the same index keeps the shortened element where
                    ' the original was, so earlier indexes stay valid.
                    temp1.H.Insert([j], [Element])

                    'neues [Element]
                    [dummy2] += 1

                    [Element] = New Element()
                    [Element].Position = [pos]
                    [Element].SubPosition = [dummy2]
                    [Element].Laenge = [distanzX]

                    [Element].Pkt(0).y = [ElementStart].y
                    [Element].Pkt(0).x = [Feld].pkt(0).x

                    'Element Ende Punkt
                    [Element].Pkt(1).y = [ElementEnde].y
                    [Element].Pkt(1).x = [ElementEnde].x

                    'Typ
                    [Element].Typ = HTyp

                    temp1.H.Add([Element])

                    ' The shortened element may still hold another field corner, and the list has
                    ' a new entry, so the scan starts over from the first element.
                    GoTo 1

                End If
            Next

            ' This second pass uses the same element, and ElementStart and ElementEnde still hold
            ' the points read at the top of this iteration.
            [Element] = CType(temp1.H.Item([j]), Element)
            'Start und Ende Punkt des anliegenden Feldes

            For [dummy1] = 0 To temp1.E.Count - 1

                [Feld] = CType((temp1.E.Item([dummy1])), Feld)

                ' This is the same strict-inside test as the first pass, but against each field's
                ' pkt(2) corner.
                If [Feld].pkt(2).y = [ElementStart].y _
                   And ([Feld].pkt(2).x > [ElementStart].x) _
                   And ([Feld].pkt(2).x < [ElementEnde].x) Then


                    'Länge überprüfen
                    'Feld Start x
                    [FeldStart] = (CType(temp1.E.Item([dummy1]), Feld)).pkt(2)

                    'Distanz X zwischen Element Start und Feld Start
                    [distanzX] = [ElementEnde].x - [FeldStart].x

                    'alte [Element] Länge - neue [Element] Länge
                    [Element].Pkt(1).x = [FeldStart].x
                    [Element].Laenge = CDbl(temp1.H.Item([j]).laenge) - [distanzX]

                    [pos] = [Element].Position

                    'Anpassung des Elements in der Liste
                    temp1.H.RemoveAt([j])
                    temp1.H.Insert([j], [Element])

                    'neues [Element]
                    [dummy2] += 1

                    [Element] = New Element
                    [Element].Position = [pos]
                    [Element].SubPosition = [dummy2]
                    [Element].Laenge = [distanzX]

                    [Element].Pkt(0).y = [ElementStart].y
                    [Element].Pkt(0).x = [Feld].pkt(2).x

                    'Element Ende Punkt
                    [Element].Pkt(1).y = [ElementEnde].y
                    [Element].Pkt(1).x = [ElementEnde].x

                    'Typ
                    [Element].Typ = HTyp

                    temp1.H.Add([Element])

                    GoTo 1
                End If

            Next

        Next

    End Sub
    ''' <summary>
    ''' Gives FassadeDB.H consecutive group numbers. Items that share an original Position after
    ''' sorting form one group, and each item's SubPosition counts from 0 inside its group. The
    ''' grouping relies on Sort putting equal positions next to each other.
    ''' </summary>
    Public Sub NummerierenHElemente()

        Dim [test] As Integer
        Dim [subpos] As Integer
        Dim [pos] As Integer
        Dim [i] As Integer

        'Zum richtigen Nummerieren erstmal Sortieren: Wenn nu alles fehlerfrei Sortiert werden kann ebengut dann sollte das System fehlerfrei arbeiten
        FassadeDB.H.Sort()

        ' pos holds the original position of the current group, test holds the new group number,
        ' and subpos holds the next index inside the group.
        [pos] = 0
        [subpos] = 0
        [test] = 0

        ' Example: sorted positions 0,0,3,3,5 become 0,0,1,1,2 with subpositions 0,1,0,1,0. If the
        ' first position is not 0, the first group gets number 1, so 2,2,7 becomes 1,1,2.
        For [i] = 0 To FassadeDB.H.Count - 1
t1:
            ' Only the current item is overwritten, so later items still carry their original
            ' positions for this comparison.
            If FassadeDB.H.Item([i]).position = [pos] Then
                FassadeDB.H.Item([i]).position = [test]
                FassadeDB.H.Item([i]).subposition = [subpos]

                [subpos] += 1
            Else
                [pos] = FassadeDB.H.Item([i]).position
                [test] += 1
                [subpos] = 0

                ' Jumping back tests the same item again; it now matches and becomes the first
                ' member of the new group with subposition 0.
                GoTo t1

            End If
        Next


    End Sub

    ''' <summary>
    ''' Splits each element of temp1.V where a field's pkt(3) corner, and in a second full pass its
    ''' pkt(1) corner, has the element's x and a y strictly between its start and end y. Unlike the
    ''' horizontal version, the whole list is first checked against pkt(3) before any pkt(1) check
    ''' starts.
    ''' </summary>
    Public Sub teileVElemente(ByRef [temp1] As Fassade)

        'Länge anpassen

        Dim [distanzY] As Double
        Dim [i] As Integer
        Dim [pos] As Integer

        'Element
        Dim [ElementStart] As New Punkt
        Dim [ElementEnde] As New Punkt

        'Feld
        Dim [FeldStart] As New Punkt

        'Test
        Dim [dummy1] As Integer
        Dim [dummy2] As Integer

        Dim [Feld] As New Feld

        ' As in the horizontal split, this counter is never reset on a restart, so SubPosition
        ' values rise across the whole call.
        [dummy2] = 0


1:      Dim [ElementV] As New Element

        For [i] = 0 To temp1.V.Count - 1
            'Element Start und Ende Punkt

            [Elementv] = CType(temp1.V.Item([i]), Element)

            [ElementStart] = [Elementv].Pkt(0)
            [ElementEnde] = [Elementv].Pkt(1)

            'Start und Ende Punkt des anliegenden Feldes

            For [dummy1] = 0 To temp1.E.Count - 1
                [Feld] = CType(temp1.E.Item([dummy1]), Feld)

                ' A corner exactly at the element's start or end y does not count, which stops
                ' endless splitting at points that already split an element.
                If [Feld].pkt(3).x = [ElementStart].x _
                   And ([Feld].pkt(3).y > [ElementStart].y) _
                   And ([Feld].pkt(3).y < [Elementende].y) Then

                    'Länge überprüfen
                    'Feld Start x
                    [FeldStart] = (CType(temp1.E.Item([dummy1]), Feld)).pkt(3)

                    'Distanz Y zwischen Element Start und Feld Start
                    [distanzy] = [Elementende].y - [FeldStart].y

                    'alte [Element] Länge - neue [Element] Länge
                    [Elementv].Pkt(1).y = [FeldStart].y
                    ' Example: an element from y 0 to 8 with a corner at y=3 gives distanzy 5, so
                    ' the kept part has length 3 and the new part, from y 3 to 8, has length 5.
                    [Elementv].Laenge = CDbl(temp1.V.Item([i]).laenge) - [distanzy]

                    [pos] = [Elementv].Position

                    'Anpassung des Elements in der Liste
                    temp1.v.RemoveAt([i])
                    temp1.V.Insert([i], [Elementv])

                    'neues [Element]
                    [dummy2] += 1

                    [Elementv] = New Element
                    [Elementv].Position = [pos]
                    [Elementv].SubPosition = [dummy2]
                    [Elementv].Laenge = [distanzy]

                    [Elementv].Pkt(0).x = [ElementStart].x
                    [Elementv].Pkt(0).y = [Feld].pkt(3).y

                    'Element Ende Punkt
                    [Elementv].Pkt(1).x = [ElementEnde].x
                    [Elementv].Pkt(1).y = [ElementEnde].y

                    'Typ
                    [Elementv].Typ = VTyp

                    temp1.v.Add([Elementv])

                    ' Label 1 is in front of the first loop, so any split, even one from the
                    ' second pass, runs both passes again from the first element.
                    GoTo 1

                End If

            Next

        Next

        ' The second pass is only reached once the first pass has gone through the whole list
        ' without a split.
        [Elementv] = New Element

        For [i] = 0 To temp1.V.Count - 1
            'Element Start und Ende Punkt

            [Elementv] = CType(temp1.V.Item([i]), Element)
            [ElementStart] = [Elementv].Pkt(0)
            [ElementEnde] = [Elementv].Pkt(1)

            'Start und Ende Punkt des anliegenden Feldes

            For [dummy1] = 0 To temp1.E.Count - 1
                [Feld] = CType(temp1.E.Item([dummy1]), Feld)

                If [Feld].pkt(1).x = [ElementStart].x _
                   And ([Feld].pkt(1).y > [ElementStart].y) _
                   And ([Feld].pkt(1).y < [Elementende].y) Then


                    'Länge überprüfen
                    'Feld Start x
                    [FeldStart] = (CType(temp1.E.Item([dummy1]), Feld)).Pkt(1)

                    'Distanz Y zwischen Element Start und Feld Start
                    [distanzy] = [ElementEnde].y - [FeldStart].y

                    'alte [Element] Länge - neue [Element] Länge
                    [Elementv].Pkt(1).y = [FeldStart].y
                    [Elementv].Laenge = CDbl(temp1.v.Item([i]).laenge) - [distanzy]

                    [pos] = [Elementv].Position

                    'Anpassung des Elements in der Liste
                    temp1.v.RemoveAt([i])
                    temp1.v.Insert([i], [Elementv])

                    'neues [Element]
                    [dummy2] += 1

                    [Elementv] = New Element
                    [Elementv].Position = [pos]
                    [Elementv].SubPosition = [dummy2]
                    [Elementv].Laenge = [distanzy]

                    [Elementv].Pkt(0).x = [ElementStart].x
                    [Elementv].Pkt(0).y = [Feld].pkt(1).y

                    'Element Ende Punkt
                    [Elementv].Pkt(1).x = [ElementEnde].x
                    [Elementv].Pkt(1).y = [ElementEnde].y

                    'Typ
                    [Elementv].Typ = VTyp

                    temp1.v.Add([Elementv])

                    GoTo 1

                End If

            Next

        Next

    End Sub
    ''' <summary>
    ''' Rebuilds FassadeDB.V in sorted order and renumbers it the same way as NummerierenHElemente.
    ''' </summary>
    Public Sub NummerierenVElemente()

        Dim [liste] As New ArrayList

        Dim [Element] As Element
        Dim [ElementV] As ElementV

        Dim [i] As Integer
        Dim [pos] As Integer
        Dim [subpos] As Integer
        Dim [test] As Integer

        [liste].Clear()


        ' Each entry is copied into an ElementV, so the sort uses ElementV's ordering and not
        ' Element's. Only position, subposition, length, both points and type are copied.
        For [i] = 0 To FassadeDB.V.Count - 1
            [ElementV] = New ElementV
            [ElementV].Position = FassadeDB.V.Item([i]).Position
            [ElementV].SubPosition = FassadeDB.V.Item([i]).SubPosition
            [ElementV].Laenge = FassadeDB.V.Item([i]).Laenge
            [ElementV].Pkt(0).x = FassadeDB.V.Item([i]).pkt(0).x
            [ElementV].Pkt(0).y = FassadeDB.V.Item([i]).pkt(0).y
            [ElementV].Pkt(1).x = FassadeDB.V.Item([i]).pkt(1).x
            [ElementV].Pkt(1).y = FassadeDB.V.Item([i]).pkt(1).y
            [ElementV].Typ = FassadeDB.V.Item([i]).typ

            [Liste].Add([ElementV])
        Next

        [liste].sort()

        ' After clearing, the list holds only new Element instances, so outside references to the
        ' old objects no longer point into FassadeDB.V.
        FassadeDB.V.Clear()

        For [i] = 0 To [Liste].Count - 1
            [Element] = New Element
            [Element].Position = [Liste].Item([i]).Position
            [Element].SubPosition = [Liste].Item([i]).SubPosition
            [Element].Laenge = [Liste].Item([i]).Laenge
            [Element].Pkt(0).x = [Liste].Item([i]).pkt(0).x
            [Element].Pkt(0).y = [Liste].Item([i]).pkt(0).y
            [Element].Pkt(1).x = [Liste].Item([i]).pkt(1).x
            [Element].Pkt(1).y = [Liste].Item([i]).pkt(1).y
            [Element].Typ = [Liste].Item([i]).typ

            FassadeDB.V.Add([Element])

        Next

        [subpos] = 0
        [pos] = 0
        [test] = 0

        ' This is the same grouping as for horizontal elements, e.g. sorted positions 4,4,9 become
        ' 1,1,2 with subpositions 0,1,0.
        For [i] = 0 To FassadeDB.V.Count - 1
t1:
            If FassadeDB.V.Item([i]).position = [pos] Then
                FassadeDB.V.Item([i]).position = [test]
                FassadeDB.V.Item([i]).subposition = [subpos]

                [subpos] += 1
            Else
                [pos] = FassadeDB.V.Item([i]).position
                [test] += 1
                [subpos] = 0

                GoTo t1

            End If
        Next

    End Sub

#End Region

#Region " Optimieren "

    ''' <summary>
    ''' For each element of temp1.H, asks verbindeHElemente to connect it to the left at its start
    ''' point and to the right at its end point. The choice depends on the V component that PktTyp
    ''' gives for that point and on where the point lies inside the facade, with 0 and f.Pkt(1).x as
    ''' the x limits and 0 and f.Pkt(3).y as the y limits.
    ''' </summary>
    Public Sub optimiereHElemente(ByRef [temp1] As Fassade)
        Dim [i] As Integer

        Dim [isOk] As Boolean

        Dim [PktStart] As New Punkt
        Dim [PktEnde] As New Punkt

        Dim [richtungTest] As Richtung
        Dim [wert1] As Integer
        Dim [wert2] As Integer

        Dim [dummyRich] As Richtung
        Dim [dummyElement] As New Element

0:
        For [i] = 0 To temp1.H.Count - 1
            [dummyElement] = CType(temp1.H.Item([i]), Element)

            [PktStart] = [dummyElement].Pkt(0)
            [PktEnde] = [dummyElement].Pkt(1)

            'Richtungstest
            [richtungTest] = PktTyp([PktStart])

            'Wege Laden
            [wert1] = [richtungTest].V    'Start
            ' A start point whose V component is 0 is never connected.
            If Not [wert1] = 0 Then
                ' This branch is for points strictly above 0 and off the f.Pkt(3).y line. A point
                ' at x 0 then gets no connection, and the ElseIf is not tried.
                If ([PktStart].y > 0) And Not [PktStart].y = [temp1].f.Pkt(3).y Then

                    If [PktStart].x > 0 Then
                        'Links anschließen
                        [dummyRich].V = 0
                        [dummyRich].H = -1
                        Call verbindeHElemente(temp1, [i], [dummyRich], [isOk])
                        If [isOk] Then
                            ' After a successful connection the loop starts again at index 0 with
                            ' a fresh bound, so every element is checked against the changed list.
                            GoTo 0
                        End If
                        'Unterer Punkt
                    End If

                ElseIf ([wert1] = -2) And [PktStart].x > 0 Then
                    'dann stehe ich an der unteren Ecke
                    'Links anschließen
                    [dummyRich].V = 0
                    [dummyRich].H = -1
                    Call verbindeHElemente(temp1, [i], [dummyRich], [isOk])
                    If [isOk] Then
                        GoTo 0
                    End If
                End If
            End If

            [richtungTest] = PktTyp([PktEnde])

            [wert2] = [richtungTest].V    'Ende
            If Not [wert2] = 0 Then
                If ([PktEnde].y > 0) And Not [PktEnde].y = [temp1].f.Pkt(3).y Then


                    ' An end point on the right limit f.Pkt(1).x gets no right connection.
                    If [PktEnde].x = [temp1].f.Pkt(1).x Then
                        'Rechten Anschluß muß nicht geöffnet werden
                    Else
                        'Rechts anschließen
                        [dummyRich].V = 0
                        [dummyRich].H = 1
                        Call verbindeHElemente(temp1, [i], [dummyRich], [isOk])
                        If [isOk] Then
                            GoTo 0
                        End If
                    End If

                    'Unterer Punkt

                ElseIf ([wert2] = -2) And Not [PktEnde].x = [temp1].f.Pkt(1).x Then
                    [dummyRich].V = 0
                    [dummyRich].H = 1
                    Call verbindeHElemente(temp1, [i], [dummyRich], [isOk])
                    If [isOk] Then
                        GoTo 0
                    End If
                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' Works like optimiereHElemente but for temp1.V. It uses the H component from PktTyp and asks
    ''' verbindeVElemente to connect in the negative (V=-1) or positive (V=1) y direction, with 0
    ''' and f.Pkt(3).y as the y limits.
    ''' </summary>
    Public Sub optimiereVElemente(ByRef [temp1] As Fassade)
        Dim [i] As Integer

        Dim [isOk] As Boolean

        Dim [PktStart] As New Punkt
        Dim [PktEnde] As New Punkt

        Dim [richtungTest] As Richtung
        Dim [wert1] As Integer
        Dim [wert2] As Integer

        Dim [dummyRich] As Richtung
        Dim [dummyElement] As New Element

0:
        For [i] = 0 To temp1.V.Count - 1
            [dummyElement] = CType(temp1.V.Item([i]), Element)

            [PktStart] = [dummyElement].Pkt(0)
            [PktEnde] = [dummyElement].Pkt(1)

            'Richtungstest
            [richtungTest] = PktTyp([PktStart])


            'Wege Laden
            [wert1] = [richtungTest].H    'Start
            If Not [wert1] = 0 Then
                If ([PktStart].x > 0) And Not [PktStart].x = [temp1].f.Pkt(1).x Then

                    ' A start point at y 0 is not connected in the negative direction, and the
                    ' ElseIf is then skipped.
                    If [PktStart].y > 0 Then
                        'Links anschließen
                        [dummyRich].H = 0
                        [dummyRich].V = -1
                        Call verbindeVElemente(temp1, [i], [dummyRich], [isOk])
                        If [isOk] Then
                            GoTo 0
                        End If
                        'Unterer Punkt
                    End If
                ElseIf ([wert1] = -2) And [PktStart].y > 0 Then
                    'dann stehe ich an der unteren Ecke
                    'Links anschließen
                    [dummyRich].H = 0
                    [dummyRich].V = -1
                    Call verbindeVElemente(temp1, [i], [dummyRich], [isOk])
                    If [isOk] Then
                        GoTo 0
                    End If
                End If
            End If

            [richtungTest] = PktTyp([PktEnde])
            [wert2] = [richtungTest].H    'Ende
            ' The first condition for the end point tests the start point's x, and the end point's
            ' y is then compared with f.Pkt(3).y.
            If Not [wert2] = 0 Then
                'Ende
                If ([PktStart].x > 0) And Not [PktStart].x = [temp1].f.Pkt(1).x Then

                    If Not [PktEnde].y = [temp1].f.Pkt(3).y Then
                        'Rechts anschließen
                        [dummyRich].H = 0
                        [dummyRich].V = 1
                        Call verbindeVElemente(temp1, [i], [dummyRich], [isOk])
                        If [isOk] Then
                            GoTo 0
                        End If
                        'Unterer Punkt

                    End If
                ElseIf ([wert2] = -2) And Not [PktEnde].y = [temp1].f.Pkt(3).y Then
                    [dummyRich].H = 0
                    [dummyRich].V = 1
                    Call verbindeVElemente(temp1, [i], [dummyRich], [isOk])
                    If [isOk] Then
                        GoTo 0
                    End If
                End If

            End If

        Next

    End Sub

#End Region

End Class
