' Rebuilds the row (Z) and column (S) groupings of a facade from its fields (E), splits single
' fields into equal parts, snaps all corner coordinates onto one shared set of x and y values, and
' restores an earlier facade state from DBStack. Rows and columns are derived from E by chaining
' neighbours through sucheNachbarFeld, so they match E only as of the last call to
' aktZeilenundIndex or aktSpaltenundIndex. verschmelzePunkte leaves its collected coordinates in
' the form's xlist and ylist fields. holeVorigenStand returns a copy of the previous snapshot and
' updates the undo button.
Option Strict Off
Option Explicit On 
Imports System.Math
Imports System.Collections

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the fields into horizontal rows: each unassigned field starts a row, and the row
    ''' grows through neighbours to the right until none is found. Every field's PositionV ends up
    ''' holding its row index.
    ''' </summary>
    Public Sub aktZeilenundIndex(ByRef temp1 As Fassade)
        Dim i, hstart As Integer
        Dim P1, hp1, hp2 As Feld
        Dim Pass As Punkt
        Dim RichtungH As Richtung
        Dim hpx As Integer
        Dim test As Boolean
        Dim zpos As Integer
        Dim efeld As Feld
        P1 = New Feld
        hp1 = New Feld
        hp2 = New Feld
        RichtungH = New Richtung
        efeld = New Feld
        Pass = New Punkt

        ' -1 in PositionV marks a field not yet placed in a row. The main loop relies on this to
        ' start a new row only at such fields.
        For zpos = 0 To temp1.Z.Count - 1
            temp1.Z.Item(zpos).member.clear()
        Next
        For i = 0 To temp1.E.Count - 1
            temp1.E.Item(i).PositionV = -1
        Next

        RichtungH.H = 1
        RichtungH.V = 0

        zpos = 0
        ' TeilungV is raised as each row starts, so it ends up equal to the number of rows built.
        temp1.f.TeilungV = 1
        For i = 0 To temp1.E.Count - 1
            test = False
            If temp1.E.Item(i).PositionV = -1 Then
                temp1.f.TeilungV = zpos + 1
                P1 = temp1.E.Item(i)
                hp2 = temp1.E.Item(i)

                ' The existing row at zpos serves as the template for the new row's settings; if
                ' rows outnumber the stored ones, the last stored row is copied. This needs Z to
                ' hold at least one entry.
                If zpos <= temp1.Z.Count - 1 Then
                    efeld = temp1.Z.Item(zpos)
                    hp1 = New Feld
                    hp1 = kopiereFeld(efeld)
                  
                End If
                If zpos > temp1.Z.Count - 1 Then

                    efeld = temp1.Z.Item(temp1.Z.Count - 1)
                    hp1 = New Feld
                    hp1 = kopiereFeld(efeld)
                  
                End If
                ' The copied template still carries the old member indices, so they are replaced
                ' by the starting field.
                hp1.member.Clear()
                hp1.member.Add(i)
                temp1.E.Item(i).PositionV = zpos


                hstart = i

10:

                ' Follows the neighbour chain in direction (1, 0). Each hit is added to the row,
                ' marked with the row index and becomes the next start, until test comes back
                ' False.
                sucheNachbarFeld(temp1, hstart, RichtungH, hpx, test)


                If test = True Then
                    hp1.member.Add(hpx)
                    temp1.E.Item(hpx).PositionV = zpos
                    ' hp2 always holds the latest field added, so after the chain ends it is the
                    ' row's far end.
                    hp2 = FassadeDB.E.Item(hpx)
                    hstart = hpx
                    test = False
                    GoTo 10
                End If

                hp1.TeilungH = hp1.member.Count
                Pass = P1.Pkt(0)
                hp1.GroesseV = P1.GroesseV
                ' Width runs from the first field's Pkt(0).x to the last field's Pkt(1).x.
                ' Example: fields spanning x 0–1, 1–2 and 2–3 give members [0,1,2], TeilungH = 3
                ' and GroesseH = 3.
                hp1.GroesseH = hp2.Pkt(1).x - P1.Pkt(0).x

                Dim koord() As Punkt
                ' SetPoints rebuilds all four corners from the first field's Pkt(0) and the new
                ' sizes.
                koord = SetPoints(hp1, Pass)
                hp1.Pkt = koord


                schreibZeiletoDB(temp1, zpos, hp1)

                zpos = zpos + 1
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Counterpart of aktZeilenundIndex for columns: chains neighbours in direction (0, 1), records
    ''' each field's column in PositionH, and ends with TeilungH equal to the number of columns.
    ''' </summary>
    Public Sub aktSpaltenundIndex(ByRef temp1 As Fassade)

        Dim i, hstart As Integer
        Dim P1, hp1, hp2 As Feld
        Dim Pass As Punkt
        Dim RichtungV As Richtung
        Dim hpy As Integer
        Dim test As Boolean
        Dim spos As Integer
        Dim efeld As Feld
        P1 = New Feld
        hp1 = New Feld
        hp2 = New Feld
        RichtungV = New Richtung
        efeld = New Feld
        Pass = New Punkt

        For spos = 0 To temp1.S.Count - 1
            temp1.S.Item(spos).member.clear()
        Next

        For i = 0 To temp1.E.Count - 1
            temp1.E.Item(i).PositionH = -1
        Next
        RichtungV.H = 0
        RichtungV.V = 1
        spos = 0
        temp1.f.TeilungH = 1
        For i = 0 To temp1.E.Count - 1
            test = False

            If temp1.E.Item(i).PositionH = -1 Then
                temp1.f.TeilungH = spos + 1
                P1 = temp1.E.Item(i)
                hp2 = temp1.E.Item(i)

                If spos <= temp1.S.Count - 1 Then
                    efeld = temp1.S.Item(spos)
                    hp1 = New Feld
                    hp1 = kopiereFeld(efeld)
                  
                End If
                If spos > temp1.S.Count - 1 Then

                    efeld = temp1.S.Item(temp1.S.Count - 1)
                    hp1 = New Feld
                    hp1 = kopiereFeld(efeld)
                  
                End If
                hp1.member.Clear()
                hp1.member.Add(i)
                temp1.E.Item(i).PositionH = spos

                hstart = i

50:

                ' Repeats until sucheNachbarFeld finds no further neighbour. hp2 then ends as the
                ' last field in the column.
                sucheNachbarFeld(temp1, hstart, RichtungV, hpy, test)

                If test = True Then
                    hp1.member.Add(hpy)
                   
                    temp1.E.Item(hpy).PositionH = spos
                    hp2 = FassadeDB.E.Item(hpy)
                  
                    hstart = hpy
                    test = False
                    GoTo 50
                End If
                hp1.TeilungV = hp1.member.Count
                Pass = P1.Pkt(0)
                hp1.GroesseH = P1.GroesseH
                ' Height runs from the first field's Pkt(0).y to the last field's Pkt(3).y.
                ' Example: fields spanning y 0–2 and 2–5 give GroesseV = 5.
                hp1.GroesseV = hp2.Pkt(3).y - P1.Pkt(0).y

                Dim koord() As Punkt
                koord = SetPoints(hp1, Pass)
                hp1.Pkt = koord

                schreibSpaltetoDB(temp1, spos, hp1)

                spos = spos + 1
            End If
        Next i


    End Sub

    ''' <summary>
    ''' Builds a new Element carrying the same Laenge and the coordinates of its two points. The
    ''' coordinates are written into the new element's own Pkt entries.
    ''' </summary>
    Public Function kopiereElement(ByVal Element As Element) As Element
        Dim hp As Integer
        Dim hP1, P1 As Element

        P1 = New Element

        P1.Laenge = Element.Laenge

        For hp = 0 To 1

            P1.Pkt(hp).x = Element.Pkt(hp).x
            P1.Pkt(hp).y = Element.Pkt(hp).y


        Next hp

        hP1 = P1

        Return hP1
    End Function
    ''' <summary>
    ''' Builds a new Feld with the same settings. The member list and the four corner coordinates
    ''' are rebuilt, so changing them on the copy does not touch the source's list or Pkt entries.
    ''' </summary>
    Public Function kopiereFeld(ByVal temp As Feld) As Feld
        Dim i, integer1 As Integer
        Dim P1, hP1 As Feld


        P1 = New Feld
        P1.aktiv = temp.aktiv
        P1.GroesseH = temp.GroesseH
        P1.GroesseV = temp.GroesseV
        P1.TeilungV = temp.TeilungV
        P1.TeilungH = temp.TeilungH
        P1.Element = temp.Element
        P1.ElementL = temp.ElementL
        P1.ElementR = temp.ElementR
        P1.ElementO = temp.ElementO
        P1.ElementU = temp.ElementU
        P1.ElementTyp = temp.ElementTyp
        P1.FormDiagonalL = temp.FormDiagonalL
        P1.FormRechteck = temp.FormRechteck
        P1.PositionH = temp.PositionH
        P1.PositionV = temp.PositionV
        P1.TeilungH = temp.TeilungH
        P1.TeilungV = temp.TeilungV
        P1.Typ = temp.Typ
        P1.member = New ArrayList
        For i = 0 To temp.member.Count - 1
            integer1 = temp.member.Item(i)
            P1.member.Add(integer1)
        Next i
        For i = 0 To 3

            P1.Pkt(i).x = temp.Pkt(i).x
            P1.Pkt(i).y = temp.Pkt(i).y

        Next i

        hP1 = P1

        Return hP1

     
    End Function

    ''' <summary>
    ''' Splits field j along x into t equal parts. The original is shrunk to the first part, and t-1
    ''' copies are appended for the rest; t = 1 leaves the field as it was.
    ''' </summary>
    Public Sub teileFeldH(ByRef temp1 As Fassade, ByVal j As Integer, ByVal t As Integer)
        Dim hgroesse As Feld
        Dim hteil As Double
        Dim teilungsnummer As Integer
        Dim p1, p2, P3, p4, pass As Punkt
        Dim neuepunkte(3) As Punkt

        hgroesse = New Feld

        p1 = New Punkt
        p2 = New Punkt
        P3 = New Punkt
        p4 = New Punkt

        hgroesse = temp1.E.Item(j)
        ' Example: GroesseH 6 with t = 3 gives hteil = 2, so the parts start at Pkt(0).x, +2 and
        ' +4.
        hteil = hgroesse.GroesseH / t


        ' The right-hand corners are saved before resizing so the last part can reuse them
        ' exactly.
        p1 = hgroesse.Pkt(1)
        p2 = hgroesse.Pkt(2)

        
        hgroesse.GroesseH = hteil
        P3 = hgroesse.Pkt(0)

       
        ' The field keeps its index j and its origin but gets the reduced width.
        aendereFeldinDB(temp1, j, hgroesse, P3)

        For teilungsnummer = 1 To t - 1

            pass = New Punkt
            p4 = pass

            Dim FD1 As Feld

            FD1 = New Feld
            FD1 = kopiereFeld(hgroesse)
            FD1.GroesseH = hteil

            p4.y = P3.y
            ' Each new part starts one part-width to the right of the previous one; P3 advances at
            ' the end of the loop.
            p4.x = P3.x + hteil

            neuepunkte = SetPoints(FD1, p4)
            FD1.Pkt = neuepunkte

            ' The last part takes the original right corners instead of computed ones, so its
            ' outer edge matches the field's original edge exactly.
            If teilungsnummer = t - 1 Then

                FD1.Pkt(1) = p1
                FD1.Pkt(2) = p2

                
            End If

            anhaengenFeldanDB(temp1, FD1)

         
            P3.x = P3.x + hteil
        Next teilungsnummer


    End Sub

    ''' <summary>
    ''' Same split as teileFeldH but along y. Here the corners Pkt(2) and Pkt(3) on the far y side
    ''' are kept for the last part.
    ''' </summary>
    Public Sub teileFeldV(ByRef temp1 As Fassade, ByVal j As Integer, ByVal t As Integer)
        Dim hgroesse As Feld
        Dim hteil As Double
        Dim teilungsnummer As Integer
        Dim p1, p2, P3, p4, Pass As Punkt
        Dim neuepunkte(3) As Punkt

        hgroesse = New Feld

        p1 = New Punkt
        p2 = New Punkt
        P3 = New Punkt
        p4 = New Punkt

        hgroesse = temp1.E.Item(j)

        p1 = hgroesse.Pkt(2)
        p2 = hgroesse.Pkt(3)

        hteil = hgroesse.GroesseV / t
        hgroesse.GroesseV = hteil

        P3 = hgroesse.Pkt(0)

        aendereFeldinDB(temp1, j, hgroesse, P3)

        For teilungsnummer = 1 To t - 1

            Dim FD1 As Feld
            Pass = New Punkt
            p4 = Pass


            FD1 = New Feld
            FD1 = kopiereFeld(hgroesse)
            FD1.GroesseV = hteil

            p4.x = P3.x
            p4.y = P3.y + hteil

            neuepunkte = SetPoints(FD1, p4)
            FD1.Pkt = neuepunkte

            If teilungsnummer = t - 1 Then

                FD1.Pkt(2) = p1
                FD1.Pkt(3) = p2

                
            End If

            anhaengenFeldanDB(temp1, FD1)

         
            P3.y = P3.y + hteil

        Next teilungsnummer

    End Sub

    ''' <summary>
    ''' Gathers every distinct x and y from the frame, rows, columns and fields, then, if change is
    ''' True, moves each corner onto the matching gathered value.
    ''' </summary>
    Public Sub verschmelzePunkte(ByRef temp1 As Fassade, ByVal change As Boolean)
        'MENÜ VERSCHMELZEPUNKTE

        'DIESE PROCEDERE GIBT ALLE FELDER SO UNTEREINANDER, DASS FELDER, DIE UNTER/NEBEN EINANDER STEHEN MAL GLEICH GROß SIND.

        Dim i, j, k As Integer 'ZÄHLER
        Dim px, py As Double   ' WERTE VON FELD IN X UND Y RICHTUNG
        Dim hfeld As Feld   ' ZU BESZTENDES FELD WIRD KORRIGIERT

        ' xlist and ylist are form-level lists and keep their values after this call. Both are
        ' seeded with 0.
        xlist.Clear()

        ylist.Clear()

        Dim above As Boolean = False
        px = 0
        py = 0


        xlist.Add(px)
        ylist.Add(py)

       
        For j = 0 To 3

            px = temp1.f.Pkt(j).x
            py = temp1.f.Pkt(j).y
            ' A value is added only if dGleich finds no equal value already listed. The GoTo skips
            ' the Add once a match is found, so near-equal coordinates collapse into the first one
            ' seen.
            For i = 0 To xlist.Count - 1
                If dGleich(px, xlist.Item(i)) Then
                    GoTo 5
                End If
            Next i
            xlist.Add(px)
5:
            For i = 0 To ylist.Count - 1
                If dGleich(py, ylist.Item(i)) Then
                    GoTo 10
                End If
            Next i

            ylist.Add(py)
10:

        Next j


        For i = 0 To temp1.Z.Count - 1

            For j = 0 To 3

                px = temp1.Z.Item(i).pkt(j).x
                py = temp1.Z.Item(i).pkt(j).y

                For k = 0 To xlist.Count - 1
                    If dGleich(px, xlist.Item(k)) Then
                        GoTo 15
                    End If
                Next k

                xlist.Add(px)

15:
                For k = 0 To ylist.Count - 1
                    If dGleich(py, ylist.Item(k)) Then
                        GoTo 25
                    End If
                Next k

                ylist.Add(py)

25:

            Next j
        Next i

        For i = 0 To temp1.S.Count - 1

            For j = 0 To 3

                px = temp1.S.Item(i).pkt(j).x
                py = temp1.S.Item(i).pkt(j).y

                For k = 0 To xlist.Count - 1
                    If dGleich(px, xlist.Item(k)) Then
                        GoTo 30
                    End If
                Next k

                xlist.Add(px)

30:
                For k = 0 To ylist.Count - 1
                    If dGleich(py, ylist.Item(k)) Then
                        GoTo 40
                    End If
                Next k

                ylist.Add(py)

40:

            Next j
        Next i

        For i = 0 To temp1.E.Count - 1

            For j = 0 To 3

                px = temp1.E.Item(i).pkt(j).x
                py = temp1.E.Item(i).pkt(j).y

                For k = 0 To xlist.Count - 1
                    If dGleich(px, xlist.Item(k)) Then
                        GoTo 45
                    End If
                Next k

                xlist.Add(px)
45:
                For k = 0 To ylist.Count - 1
                    If dGleich(py, ylist.Item(k)) Then
                        GoTo 55
                    End If
                Next k

                ylist.Add(py)

55:

            Next j
        Next i

        ' Sorting makes the later snapping search run from the smallest value upward.
        xlist.Sort()
        ylist.Sort()

        ' With change False, only the lists are filled and no point is moved.
        If change = True Then

            For i = 0 To temp1.Z.Count - 1
                hfeld = New Feld

                hfeld = temp1.Z.Item(i)

                For j = 0 To 3

                    px = hfeld.Pkt(j).x
                    py = hfeld.Pkt(j).y

                    ' Each coordinate is replaced by the first listed value dGleich accepts.
                    ' Setting k to Count ends the search after that first match. Example: if 2 was
                    ' listed first and a corner has 1.9999999 that dGleich treats as equal, the
                    ' corner becomes 2.
                    For k = 0 To xlist.Count - 1
                        If dGleich(px, xlist.Item(k)) Then
                            hfeld.Pkt(j).x = xlist.Item(k)
                            k = xlist.Count
                        End If
                    Next k

                    For k = 0 To ylist.Count - 1
                        If dGleich(py, ylist.Item(k)) Then
                            hfeld.Pkt(j).y = ylist.Item(k)
                            k = ylist.Count
                        End If
                    Next k
                Next j

                ' Sizes are recomputed from the snapped corners so they stay consistent with Pkt.
                hfeld.GroesseV = hfeld.Pkt(3).y - hfeld.Pkt(0).y
                hfeld.GroesseH = hfeld.Pkt(1).x - hfeld.Pkt(0).x
                temp1.Z.Item(i) = hfeld

            Next i

            For i = 0 To temp1.S.Count - 1
                hfeld = New Feld

                hfeld = temp1.S.Item(i)

                For j = 0 To 3

                    px = hfeld.Pkt(j).x
                    py = hfeld.Pkt(j).y

                    For k = 0 To xlist.Count - 1
                        If dGleich(px, xlist.Item(k)) Then
                            hfeld.Pkt(j).x = xlist.Item(k)
                            k = xlist.Count
                        End If
                    Next k

                    For k = 0 To ylist.Count - 1
                        If dGleich(py, ylist.Item(k)) Then
                            hfeld.Pkt(j).y = ylist.Item(k)
                            k = ylist.Count
                        End If
                    Next k
                Next j

                hfeld.GroesseV = hfeld.Pkt(3).y - hfeld.Pkt(0).y
                hfeld.GroesseH = hfeld.Pkt(1).x - hfeld.Pkt(0).x
                temp1.S.Item(i) = hfeld
            Next i

            For i = 0 To temp1.E.Count - 1

                hfeld = New Feld

                hfeld = temp1.E.Item(i)

                For j = 0 To 3

                    px = hfeld.Pkt(j).x
                    py = hfeld.Pkt(j).y

                    For k = 0 To xlist.Count - 1
                        If dGleich(px, xlist.Item(k)) Then
                            hfeld.Pkt(j).x = xlist.Item(k)
                            k = xlist.Count
                        End If
                    Next k

                    For k = 0 To ylist.Count - 1
                        If dGleich(py, ylist.Item(k)) Then
                            hfeld.Pkt(j).y = ylist.Item(k)
                            k = ylist.Count
                        End If
                    Next k
                Next j

                hfeld.GroesseV = hfeld.Pkt(3).y - hfeld.Pkt(0).y
                hfeld.GroesseH = hfeld.Pkt(1).x - hfeld.Pkt(0).x
                temp1.E.Item(i) = hfeld

            Next i
        End If


    End Sub

    Public Sub sortiereFelder(ByRef temp1 As Fassade)

        ' ArrayList.Sort uses the elements' IComparable implementation, so the resulting order is
        ' defined by Feld's comparison. After this, field indices no longer match the member lists
        ' built earlier.
        temp1.E.Sort()

    End Sub

    ''' <summary>
    ''' Undo step. DBStack's top entry is taken to be the current state: it is discarded, and a copy
    ''' of the entry below it is returned.
    ''' </summary>
    Public Function holeVorigenStand(ByVal temp1 As Fassade) As Fassade
        Dim H As Integer
        Dim hfeld As Feld
        Dim helement As Element
        Dim temp As New Fassade
        Dim hfassade As New Fassade


        ' With one entry or none, there is nothing earlier to return, so the input facade comes
        ' back unchanged.
        If DBStack.Count > 1 Then
            DBStack.RemoveAt(DBStack.Count - 1)
            hfassade = DBStack.Item(DBStack.Count - 1)

            ' Frame, fields, rows, columns and both element lists are rebuilt through kopiereFeld
            ' and kopiereElement. Edits to the result then change new objects rather than those
            ' inside the snapshot still on the stack.
            temp.f = kopiereFeld(hfassade.f)
            For H = 0 To hfassade.E.Count - 1
                hfeld = New Feld
                hfeld = kopiereFeld(hfassade.E.Item(H))
                temp.E.Add(hfeld)
            Next H
            For H = 0 To hfassade.Z.Count - 1
                hfeld = New Feld
                hfeld = kopiereFeld(hfassade.Z.Item(H))
                temp.Z.Add(hfeld)
            Next H
            For H = 0 To hfassade.S.Count - 1
                hfeld = New Feld
                hfeld = kopiereFeld(hfassade.S.Item(H))
                temp.S.Add(hfeld)
            Next H
            For H = 0 To hfassade.V.Count - 1
                helement = New Element
                helement = kopiereElement(hfassade.V.Item(H))
                temp.V.Add(helement)
            Next H
            For H = 0 To hfassade.H.Count - 1
                helement = New Element
                helement = kopiereElement(hfassade.H.Item(H))
                temp.H.Add(helement)
            Next H

            holeVorigenStand = temp

        Else
            holeVorigenStand = temp1
        End If

        ' The button stays enabled only while a further earlier state exists. Example: a stack of
        ' 3 falls to 2 with the button on; the next call leaves 1 and turns it off.
        If DBStack.Count > 1 Then
            Me.ButtonRueckgaengig.Enabled = True
        Else
            Me.ButtonRueckgaengig.Enabled = False
        End If


    End Function

End Class
