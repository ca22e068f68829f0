' Builds the list V of a Fassade from its list E by walking shared corners of neighbouring E
' elements and emitting two-point elements of type Vtyp. Each E element has two index fields,
' Elementl and Elementr, set to -1 while free and to the index in V of the element that claims its
' pkt(0)–pkt(3) edge or its pkt(1)–pkt(2) edge. One pass starts from each free pkt(0)–pkt(3) edge
' and a second from each still free pkt(1)–pkt(2) edge. Each start follows three corner chains,
' and the longest chain can replace the start edge.
Partial Public Class Fassadenmodellierer : Inherits System.Windows.Forms.Form
#Region "Elemente versetzen"
    ''' <summary>
    ''' Rebuilds temp1.V entirely and changes temp1.E only through Elementl and Elementr. z counts
    ''' the elements added so far, so the value written into those fields is the index the new
    ''' element gets in V.
    ''' </summary>
    Sub erzeugeVElementeold(ByRef temp1 As Fassade)
        Dim EL As Element
        Dim i, j As Integer
        Dim P1, P2 As New Punkt
        Dim aktFeld As New Feld
        Dim cr As Boolean = False
        temp1.V.Clear()
        Dim versatzLinks, versatzMitte, versatzRechts As New Element

        ' Releases claims from an earlier run. Negative values are left unchanged, and only fields
        ' that are exactly -1 are picked up below.
        For i = 0 To temp1.E.Count - 1
            If temp1.E(i).Elementl >= 0 Then temp1.E(i).Elementl = -1
            If temp1.E(i).Elementr >= 0 Then temp1.E(i).Elementr = -1
        Next

        Dim z As Integer = 0
        For i = 0 To temp1.E.Count - 1 Step 1

            ' Edges already claimed, including by chains from earlier starts, never begin a new V
            ' element.
            If temp1.E(i).Elementl = -1 Then

                EL = New Element
                P1 = temp1.E(i).pkt(0)
                P2 = temp1.E(i).pkt(3)
                EL.pkt(0) = P1
                EL.pkt(1) = P2
                ' The length is the vertical span: pkt(0).y = 0 and pkt(3).y = 250 give 250.
                EL.Laenge = temp1.E(i).pkt(3).y - temp1.E(i).pkt(0).y
                temp1.E(i).Elementl = z
                EL.Typ = Vtyp
                P2 = temp1.E(i).pkt(0)
L2:
                ' Follows elements whose pkt(1) equals the current point exactly, continuing from
                ' their pkt(2). The GoTo restarts the scan at j = 0. The scan ends because each
                ' match moves Elementr away from -1, so no element is matched twice. Only the last
                ' link stays in versatzRechts, measured from EL.pkt(0) to that link's pkt(2).
                For j = 0 To temp1.E.Count - 1 Step 1
                    If temp1.E(j).pkt(1).x = P2.x And temp1.E(j).pkt(1).y = P2.y Then
                        If temp1.E(j).Elementr = -1 Then
                            versatzRechts = New Element
                            versatzRechts.pkt(0) = EL.pkt(0)
                            versatzRechts.pkt(1) = temp1.E(j).pkt(2)
                            versatzRechts.Laenge = temp1.E(j).pkt(2).y - EL.pkt(0).y
                            versatzRechts.Typ = Vtyp
                            temp1.E(j).Elementr = z
                            P2 = temp1.E(j).pkt(2)
                            cr = True
                            GoTo L2
                        End If
                    End If
                Next

                ' The second chain restarts at the start element's pkt(3), follows pkt(0) matches,
                ' claims Elementl and continues from each match's pkt(3).
                P2 = temp1.E(i).pkt(3)
L3:
                For j = 0 To temp1.E.Count - 1 Step 1
                    If temp1.E(j).pkt(0).x = P2.x And temp1.E(j).pkt(0).y = P2.y Then
                        If temp1.E(j).Elementl = -1 Then
                            versatzLinks = New Element
                            versatzLinks.pkt(0) = EL.pkt(0)
                            versatzLinks.pkt(1) = temp1.E(j).pkt(3)
                            versatzLinks.Laenge = temp1.E(j).pkt(3).y - EL.pkt(0).y
                            versatzLinks.Typ = Vtyp
                            temp1.E(j).ElementL = z
                            P2 = temp1.E(j).pkt(3)
                            cr = True
                            GoTo L3
                        End If
                    End If
                Next

                ' The third chain also starts at pkt(3), not at the end of the previous chain, and
                ' follows pkt(1) matches whose Elementr is still free.
                P2 = temp1.E(i).pkt(3)
L4:
                For j = 0 To temp1.E.Count - 1 Step 1
                    If temp1.E(j).pkt(1).x = P2.x And temp1.E(j).pkt(1).y = P2.y Then
                        If temp1.E(j).Elementr = -1 Then
                            versatzMitte = New Element
                            versatzMitte.pkt(0) = EL.pkt(0)
                            versatzMitte.pkt(1) = temp1.E(j).pkt(2)
                            versatzMitte.Laenge = temp1.E(j).pkt(2).y - EL.pkt(0).y
                            versatzMitte.Typ = Vtyp
                            temp1.E(j).Elementr = z
                            P2 = temp1.E(j).pkt(2)
                            cr = True
                            GoTo L4
                        End If
                    End If
                Next

                ' A candidate wins if it is at least as long as both others and strictly longer
                ' than one of them, checked in the order Links, Mitte, Rechts. Lengths 5, 5, 3
                ' choose Links, and 3, 0, 5 choose Rechts. If all three are equal, for example 0
                ' when no chain matched, EL keeps the start edge.
                If versatzLinks.Laenge >= versatzMitte.Laenge And versatzLinks.Laenge >= versatzRechts.Laenge And (versatzLinks.Laenge > versatzMitte.Laenge Or versatzLinks.Laenge > versatzRechts.Laenge) Then
                    EL.pkt(0) = versatzLinks.pkt(0)
                    EL.pkt(1) = versatzLinks.pkt(1)
                    EL.Laenge = versatzLinks.Laenge
                ElseIf versatzMitte.Laenge >= versatzLinks.Laenge And versatzMitte.Laenge >= versatzRechts.Laenge And (versatzMitte.Laenge > versatzLinks.Laenge Or versatzMitte.Laenge > versatzRechts.Laenge) Then
                    EL.pkt(0) = versatzMitte.pkt(0)
                    EL.pkt(1) = versatzMitte.pkt(1)
                    EL.Laenge = versatzMitte.Laenge
                ElseIf versatzRechts.Laenge > versatzLinks.Laenge Or versatzRechts.Laenge > versatzMitte.Laenge Then
                    EL.pkt(0) = versatzRechts.pkt(0)
                    EL.pkt(1) = versatzRechts.pkt(1)
                    EL.Laenge = versatzRechts.Laenge
                End If
                ' z is raised only after the add, so it matches the index already stored in the
                ' claimed fields.
                temp1.V.Add(EL)
                z = z + 1
            End If
            cr = False
            ' Only the lengths are reset, because the comparison reads only Laenge.
            versatzLinks.Laenge = 0
            versatzMitte.Laenge = 0
            versatzRechts.Laenge = 0
        Next

        ' The second pass mirrors the first, with pkt(1) and pkt(2) taking the roles of pkt(0) and
        ' pkt(3).
        For i = 0 To temp1.E.Count - 1 Step 1

            If temp1.E(i).Elementr = -1 Then
                EL = New Element
                P1 = temp1.E(i).pkt(1)
                P2 = temp1.E(i).pkt(2)
                EL.pkt(0) = P1
                EL.pkt(1) = P2
                EL.Laenge = temp1.E(i).pkt(2).y - temp1.E(i).pkt(1).y
                EL.Typ = Vtyp
                temp1.E(i).Elementr = z

                ' Follows elements whose pkt(0) sits on the current point, continuing from their
                ' pkt(3).
                P2 = temp1.E(i).pkt(1)
L5:
                For j = 0 To temp1.E.Count - 1 Step 1
                    If temp1.E(j).pkt(0).x = P2.x And temp1.E(j).pkt(0).y = P2.y Then
                        If temp1.E(j).Elementl = -1 Then
                            versatzRechts = New Element
                            versatzRechts.pkt(0) = EL.pkt(0)
                            versatzRechts.pkt(1) = temp1.E(j).pkt(3)
                            versatzRechts.Laenge = temp1.E(j).pkt(3).y - EL.pkt(0).y
                            versatzRechts.Typ = Vtyp
                            temp1.E(j).Elementl = z
                            P2 = temp1.E(j).pkt(3)
                            GoTo L5
                        End If
                    End If
                Next

                ' Starts at pkt(2), follows pkt(1) matches and continues from their pkt(2).
                P2 = temp1.E(i).pkt(2)
L6:
                For j = 0 To temp1.E.Count - 1 Step 1
                    If temp1.E(j).pkt(1).x = P2.x And temp1.E(j).pkt(1).y = P2.y Then
                        If temp1.E(j).Elementr = -1 Then
                            versatzLinks = New Element
                            versatzLinks.pkt(0) = EL.pkt(0)
                            versatzLinks.pkt(1) = temp1.E(j).pkt(2)
                            versatzLinks.Laenge = temp1.E(j).pkt(2).y - EL.pkt(0).y
                            versatzLinks.Typ = Vtyp
                            temp1.E(j).Elementr = z
                            P2 = temp1.E(j).pkt(2)
                            GoTo L6
                        End If
                    End If
                Next

                ' Starts at pkt(2) again, follows pkt(0) matches and continues from their pkt(3).
                P2 = temp1.E(i).pkt(2)
L7:
                For j = 0 To temp1.E.Count - 1 Step 1
                    If temp1.E(j).pkt(0).x = P2.x And temp1.E(j).pkt(0).y = P2.y Then
                        If temp1.E(j).Elementl = -1 Then
                            versatzMitte = New Element
                            versatzMitte.pkt(0) = EL.pkt(0)
                            versatzMitte.pkt(1) = temp1.E(j).pkt(3)
                            versatzMitte.Laenge = temp1.E(j).pkt(3).y - EL.pkt(0).y
                            versatzMitte.Typ = Vtyp
                            temp1.E(j).Elementl = z
                            P2 = temp1.E(j).pkt(3)
                            GoTo L7
                        End If
                    End If
                Next

                If versatzLinks.Laenge >= versatzMitte.Laenge And versatzLinks.Laenge >= versatzRechts.Laenge And (versatzLinks.Laenge > versatzMitte.Laenge Or versatzLinks.Laenge > versatzRechts.Laenge) Then
                    EL.pkt(0) = versatzLinks.pkt(0)
                    EL.pkt(1) = versatzLinks.pkt(1)
                    EL.Laenge = versatzLinks.Laenge
                ElseIf versatzMitte.Laenge >= versatzLinks.Laenge And versatzMitte.Laenge >= versatzRechts.Laenge And (versatzMitte.Laenge > versatzLinks.Laenge Or versatzMitte.Laenge > versatzRechts.Laenge) Then
                    EL.pkt(0) = versatzMitte.pkt(0)
                    EL.pkt(1) = versatzMitte.pkt(1)
                    EL.Laenge = versatzMitte.Laenge
                ElseIf versatzRechts.Laenge > versatzLinks.Laenge Or versatzRechts.Laenge > versatzMitte.Laenge Then
                    EL.pkt(0) = versatzRechts.pkt(0)
                    EL.pkt(1) = versatzRechts.pkt(1)
                    EL.Laenge = versatzRechts.Laenge
                End If
                temp1.V.Add(EL)
                z = z + 1
            End If
            versatzLinks.Laenge = 0
            versatzMitte.Laenge = 0
            versatzRechts.Laenge = 0
        Next

        ' Each position equals the z value that was written into the E fields for that element.
        For i = 0 To temp1.V.Count - 1
            temp1.V(i).position = i
        Next

    End Sub
#End Region
End Class
