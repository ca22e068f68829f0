' These partial-class routines of the form maintain the facade database FassadeDB: its field list
' E, its row list Z and its column list S, whose member lists hold field indexes. optimiereDB is
' the entry point and runs the other steps in a fixed order, updating LabelProgress between them.
' bereinigenRaender and aendereETyp set the per-side markers ElementL/R/O/U to -2 or -1. The two
' resize functions change one field's width or height by moving the edge it shares with a
' neighbour, or merge the two when the change swallows that neighbour.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports nl = Interop.NALLCOMSERVERLib

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Lokale Variable und lokale Richtungsarrays"

    ' Texte für Progressbar
#End Region

#Region "neue Funktionen"
    ''' <summary>
    ''' For every field in E, looks at its four sides in turn. For each side it either reconciles
    ''' the markers with the single neighbour that sucheNachbarFeld reports, or resets the markers
    ''' of every field that sucheFeldaufKante lists on that edge.
    ''' </summary>
    Public Sub bereinigenRaender()
        Dim i, j, k As Integer
        Dim QuerFeld As Feld
        Dim qFeld As Feld
        Dim q As Richtung
        Dim indexlist As New ArrayList
        Dim sonder As Boolean
        ' Example: field 3 has ElementR = -2 and its right neighbour has ElementL = 0; the markers
        ' disagree, so both become -1. If both were -2, or neither was, they stay as they are.
        For i = 0 To FassadeDB.E.Count - 1
            qFeld = FassadeDB.E.Item(i)
            indexlist.Clear()
            ' Zuerst werden alle Ränder geprüft
            'kontrolle, ob eine Tür auf beiden Seiten noch ein Feld zeigt
            q.H = 1
            ' q selects the side being checked: H = 1 is the right side, paired with the
            ' neighbour's left marker.
            q.V = 0
            QuerFeld = sucheNachbarFeld(FassadeDB, i, q, j, sonder)
            ' When sonder is set, j and QuerFeld describe one neighbour. The two facing markers
            ' are reset to -1 only when exactly one of them is -2.
            If sonder Then
                If (qFeld.ElementR = -2 And QuerFeld.ElementL > -2) Or (qFeld.ElementR > -2 And QuerFeld.ElementL = -2) Then
                    FassadeDB.E.Item(i).ElementR = -1
                    FassadeDB.E.Item(j).ElementL = -1
                End If
            Else
                ' Otherwise every field listed on the edge has its facing marker reset. This
                ' field's marker is reset whenever at least one such field exists, whatever the
                ' marker values were.
                indexlist = sucheFeldaufKante(FassadeDB, i, q)
                If indexlist.Count > 0 Then
                    FassadeDB.E.Item(i).ElementR = -1
                    For k = 0 To indexlist.Count - 1
                        FassadeDB.E.Item(CInt(indexlist.Item(k))).ElementL = -1
                    Next
                End If
            End If

            indexlist.Clear()
            'kontrolle, ob eine Tür auf beiden Seiten noch ein Feld zeigt
            q.H = -1
            ' H = -1 checks the left side against the neighbours' right markers.
            q.V = 0
            QuerFeld = sucheNachbarFeld(FassadeDB, i, q, j, sonder)
            If sonder Then
                If (qFeld.ElementL = -2 And QuerFeld.ElementR > -2) Or (qFeld.ElementL > -2 And QuerFeld.ElementR = -2) Then
                    FassadeDB.E.Item(i).Elementl = -1
                    FassadeDB.E.Item(j).Elementr = -1
                End If
            Else
                indexlist = sucheFeldaufKante(FassadeDB, i, q)
                If indexlist.Count > 0 Then
                    FassadeDB.E.Item(i).Elementl = -1
                    For k = 0 To indexlist.Count - 1
                        FassadeDB.E.Item(CInt(indexlist.Item(k))).Elementr = -1
                    Next
                End If
            End If

            indexlist.Clear()
            ' Zuerst werden alle Ränder geprüft
            'kontrolle, ob eine Tür auf beiden Seiten noch ein Feld zeigt
            q.H = 0
            ' V = 1 checks the upper side (O) against the neighbours' lower markers (U).
            q.V = 1
            QuerFeld = sucheNachbarFeld(FassadeDB, i, q, j, sonder)
            If sonder Then
                If (qFeld.ElementO = -2 And QuerFeld.ElementU > -2) Or (qFeld.ElementO > -2 And QuerFeld.ElementU = -2) Then
                    FassadeDB.E.Item(i).Elemento = -1
                    FassadeDB.E.Item(j).Elementu = -1
                End If
            Else
                indexlist = sucheFeldaufKante(FassadeDB, i, q)
                If indexlist.Count > 0 Then
                    FassadeDB.E.Item(i).Elemento = -1
                    For k = 0 To indexlist.Count - 1
                        FassadeDB.E.Item(CInt(indexlist.Item(k))).Elementu = -1
                    Next
                End If
            End If

            indexlist.Clear()
            ' Zuerst werden alle Ränder geprüft
            'kontrolle, ob eine Tür auf beiden Seiten noch ein Feld zeigt
            q.H = 0
            ' V = -1 checks the lower side (U) against the neighbours' upper markers (O).
            q.V = -1
            QuerFeld = sucheNachbarFeld(FassadeDB, i, q, j, sonder)
            If sonder Then
                If (qFeld.ElementU = -2 And QuerFeld.ElementO > -2) Or (qFeld.ElementU > -2 And QuerFeld.ElementO = -2) Then
                    FassadeDB.E.Item(i).Elementu = -1
                    FassadeDB.E.Item(j).Elemento = -1
                End If
            Else
                indexlist = sucheFeldaufKante(FassadeDB, i, q)
                If indexlist.Count > 0 Then
                    FassadeDB.E.Item(i).Elementu = -1
                    For k = 0 To indexlist.Count - 1
                        FassadeDB.E.Item(CInt(indexlist.Item(k))).Elemento = -1
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Changes the type of field feldnr and keeps its markers on the facade outline consistent with
    ''' that type. It sets regen whenever it touches a marker.
    ''' </summary>
    Public Sub aendereETyp(ByVal feldnr As Integer, ByVal ETyp As String)
        ' Leaving one of the E_T types while the field sits on the facade's pkt(0).y line first
        ' resets its U marker to -1. For example, switching from E_TL to E_TR at that line sets U
        ' to -1 here and back to -2 below.
        If (FassadeDB.E(feldnr).ElementTyp = "E_TL" Or FassadeDB.E(feldnr).ElementTyp = "E_TR" Or FassadeDB.E(feldnr).ElementTyp = "E_T2") Then
            If (FassadeDB.E(feldnr).pkt(0).y = FassadeDB.f.Pkt(0).y) Then
                FassadeDB.E(feldnr).Elementu = -1
                regen = True
            End If
        End If
        FassadeDB.E(feldnr).ElementTyp = ETyp
        ' For E_X, each side lying on the facade outline gets -2: left from pkt(0).x, right from
        ' pkt(1).x, bottom from pkt(0).y and top from pkt(3).y. regen is set for E_X even when no
        ' side matches.
        If (ETyp = "E_X") Then
            If (FassadeDB.E(feldnr).pkt(0).x = FassadeDB.f.Pkt(0).x) Then
                FassadeDB.E(feldnr).ElementL = -2
            End If
            If (FassadeDB.E(feldnr).pkt(1).x = FassadeDB.f.Pkt(1).x) Then
                FassadeDB.E(feldnr).Elementr = -2
            End If
            If (FassadeDB.E(feldnr).pkt(0).y = FassadeDB.f.Pkt(0).y) Then
                FassadeDB.E(feldnr).Elementu = -2
            End If
            If (FassadeDB.E(feldnr).pkt(3).y = FassadeDB.f.Pkt(3).y) Then
                FassadeDB.E(feldnr).Elemento = -2
            End If
            regen = True
        End If
        If (ETyp = "E_TL" Or ETyp = "E_TR" Or ETyp = "E_T2") Then
            If (FassadeDB.E(feldnr).pkt(0).y = FassadeDB.f.Pkt(0).y) Then
                FassadeDB.E(feldnr).Elementu = -2
                regen = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Sorting comes before the row and column indexes are rebuilt. Empty rows
    ''' and columns can only be judged after their member lists exist. The markers are reconciled
    ''' before the H and V elements are generated from them.
    ''' </summary>
    Public Sub optimiereDB()
        ' Refresh repaints the label at once. Each following step runs on the UI thread, so
        ' without it the text would not change until the whole routine returned.
        LabelProgress.Text = strProgressTextEntferneNullFelder
        LabelProgress.Refresh()
        entfernenullfelderinDB(FassadeDB)
        LabelProgress.Text = strProgressTextVerschmelzePunkte
        LabelProgress.Refresh()
        verschmelzePunkte(Me.FassadeDB, True)
        LabelProgress.Text = strProgressTextSortiereFelder
        LabelProgress.Refresh()
        sortiereFelder(FassadeDB)
        LabelProgress.Text = strProgressTextAktualisierungZeilenIndex
        LabelProgress.Refresh()
        aktZeilenundIndex(FassadeDB)
        LabelProgress.Text = strProgressTextAktualisierungSpaltenIndex
        LabelProgress.Refresh()
        aktSpaltenundIndex(FassadeDB)
        entferneNullZeilen()
        entferneNullspalten()
        LabelProgress.Text = strProgressTextbereinigenRaender
        LabelProgress.Refresh()
        bereinigenRaender()
        LabelProgress.Text = strProgressTextErzeugeV_Elemente
        LabelProgress.Refresh()
        erzeugeVElemente(FassadeDB)
        LabelProgress.Text = strProgressTextErzeugeH_Elemente
        LabelProgress.Refresh()
        erzeugeHElemente(FassadeDB)
        LabelProgress.Text = strProgressTextUnterteileH_Elemente
        LabelProgress.Refresh()
        ' If FTypX is set together with FTypV or FTypVopt, teileHElemente runs twice. The same
        ' holds below for teileVElemente with FTypH or FTypHopt.
        If FTypV Or FTypVopt Then
            teileHElemente(FassadeDB)
        End If
        If FTypX Then
            teileHElemente(FassadeDB)
        End If
        LabelProgress.Text = strProgressTextUnterteileV_Elemente
        LabelProgress.Refresh()
        If FTypH Or FTypHopt Then
            teileVElemente(FassadeDB)
        End If
        If FTypX Then
            teileVElemente(FassadeDB)
        End If
        LabelProgress.Text = strProgressTextOptimiereH_Elemente
        LabelProgress.Refresh()
        If FTypVopt Then
            optimiereHElemente(FassadeDB)
        End If
        LabelProgress.Text = strProgressTextOptimiereV_Elemente
        LabelProgress.Refresh()
        If FTypHopt Then
            optimiereVElemente(FassadeDB)
        End If
        NummerierenHElemente()
        NummerierenVElemente()
        LabelProgress.Text = strProgressTextVerschmelzePunkte
        LabelProgress.Refresh()
        ' The points are merged a second time, now with False, after all elements have been
        ' created.
        verschmelzePunkte(Me.FassadeDB, False)
    End Sub

    ''' <summary>
    ''' Removes every row whose height groessev is 0 or whose member list is empty. RemoveAt shifts
    ''' the later indexes, and the For bound is fixed when the loop starts. After each removal, GoTo
    ''' 1 therefore jumps to End While and the scan starts over. Exit While is reached only after a
    ''' full pass that removes nothing. Example: heights [3,0,0,5] take three passes. Only Z is
    ''' changed; the fields' PositionV values stay as they are.
    ''' </summary>
    Public Sub entferneNullZeilen()
        Dim i As Integer
        While True
            For i = 0 To FassadeDB.Z.Count - 1
                If (FassadeDB.Z.Item(i).groessev = 0) Then
                    FassadeDB.Z.RemoveAt(i)
                    GoTo 1
                ElseIf (FassadeDB.Z.Item(i).member.count = 0) Then
                    FassadeDB.Z.RemoveAt(i)
                    GoTo 1
                End If
            Next
            Exit While
1:
        End While
    End Sub

    ''' <summary>
    ''' Same restart-after-each-removal scheme as entferneNullZeilen, applied to columns S with
    ''' groesseh.
    ''' </summary>
    Public Sub entferneNullspalten()
        Dim i As Integer
        While True
            For i = 0 To FassadeDB.S.Count - 1
                If (FassadeDB.S.Item(i).groesseh = 0) Then
                    FassadeDB.S.RemoveAt(i)
                    GoTo 1
                ElseIf (FassadeDB.S.Item(i).member.count = 0) Then
                    FassadeDB.S.RemoveAt(i)
                    GoTo 1
                End If
            Next
            Exit While
1:
        End While
    End Sub

    ''' <summary>
    ''' Collects, in ascending order, the indexes into E of all fields whose PositionV equals z. It
    ''' returns an empty list if none match. This is the form schreibeZeilenIndex stores as a row's
    ''' member list.
    ''' </summary>
    Public Function holeZeilenIndex(ByRef temp1 As Fassade, ByVal z As Integer) As ArrayList
        Dim i As Integer
        Dim qFeld As New Feld
        Dim qArray As New ArrayList
        qArray.Clear()
        For i = 0 To temp1.E.Count - 1
            qFeld = temp1.E.Item(i)
            If (qFeld.PositionV = z) Then
                qArray.Add(i)
            End If
        Next
        holeZeilenIndex = qArray
    End Function

    ''' <summary>
    ''' Column counterpart of holeZeilenIndex, matching on PositionH.
    ''' </summary>
    Public Function holespaltenIndex(ByRef temp1 As Fassade, ByVal s As Integer) As ArrayList
        Dim i As Integer
        Dim qFeld As New Feld
        Dim qArray As New ArrayList
        qArray.Clear()
        For i = 0 To temp1.E.Count - 1
            qFeld = temp1.E.Item(i)
            If (qFeld.PositionH = s) Then
                qArray.Add(i)
            End If
        Next
        holespaltenIndex = qArray
    End Function

    ''' <summary>
    ''' The ArrayList object itself is assigned, not a copy, so later changes to index show in row
    ''' z.
    ''' </summary>
    Public Sub schreibeZeilenIndex(ByRef temp1 As Fassade, ByVal z As Integer, ByVal index As ArrayList)
        temp1.Z.Item(z).member = index
    End Sub

    Public Sub schreibeSpaltenIndex(ByRef temp1 As Fassade, ByVal s As Integer, ByVal index As ArrayList)
        temp1.S.Item(s).member = index
    End Sub

    ''' <summary>
    ''' Sets field t's width to GroesseH by moving one vertical edge shared with a neighbour,
    ''' keeping their combined width. tmpfix.L keeps the left edge and works with the right
    ''' neighbour; tmpfix.R keeps the right edge and works with the left neighbour. The function
    ''' returns True only when the fields were merged. It returns False after a plain resize, or
    ''' when no neighbour exists, in which case nothing changes.
    ''' </summary>
    Public Overloads Function aendereFeldGroesseHinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal GroesseH As Double, ByVal tmpfix As Fix) As Boolean
        Dim ex As Boolean
        Dim verbunden As Boolean
        Dim qGesamt As Double
        Dim qUrspr As Double ' Breite nach Vergrößerung, also vom verschobenen Feld
        Dim ind As Integer ' Index vom Nachbarfeld
        Dim qFeld As New Feld
        Dim qNachbarFeld As New Feld
        Dim q As Punkt
        Dim newPoints As New Punkt
        Dim newPointsx(3) As Punkt
        Dim pktOld0 As New Punkt  ' unten oben links
        Dim pktOld1 As New Punkt
        Dim pktOld2 As New Punkt
        Dim pktOld3 As New Punkt ' unten oben rechts
        Dim ri As Richtung  ' Richtung des nächsten Nachbarfeldes
        ind = 0
        ' A field touching x = 0 always keeps its left edge; one touching the facade's right x
        ' always keeps its right edge. If both apply, R wins because it is checked second. These
        ' checks read Me.FassadeDB, while the resize works on temp1.
        If (Me.FassadeDB.E(t).pkt(0).x = 0) Then
            tmpfix.L = True
            tmpfix.R = False
        End If
        If (Me.FassadeDB.E(t).pkt(1).x = FassadeDB.f.Pkt(1).x) Then
            tmpfix.R = True
            tmpfix.L = False
        End If
        qFeld = temp1.E.Item(t)
        If (tmpfix.L = True) Then
            ri.V = 0
            ri.H = 1
            qNachbarFeld = sucheNachbarFeld(temp1, t, ri, ind, ex)
            If (ex = True) Then
                ' qUrspr is the requested growth. Example: width 2, neighbour 3, GroesseH 4:
                ' growth 2 < 3, so the field becomes 4 and the neighbour 5 - 4 = 1. With GroesseH
                ' 5, growth 3 >= 3 and the fields are merged instead. Shrinking gives a negative
                ' growth and widens the neighbour.
                qGesamt = qFeld.GroesseH + qNachbarFeld.GroesseH
                qUrspr = GroesseH - qFeld.GroesseH
                If qUrspr >= qNachbarFeld.GroesseH Then
                    verbindeFelderinDB(temp1, t, ri, verbunden)
                    aendereFeldGroesseHinDB = True
                    Exit Function
                Else
                    qFeld.GroesseH = GroesseH
                    qNachbarFeld.GroesseH = qGesamt - GroesseH
                    ' SetPoints rebuilds the corners from the unchanged pkt(0). The neighbour's
                    ' pkt(0)/pkt(3) are then set to the field's new pkt(1)/pkt(2), so both share
                    ' the moved edge.
                    q = qFeld.Pkt(0)
                    newPointsx = SetPoints(qFeld, q)
                    qFeld.Pkt = newPointsx
                    qNachbarFeld.Pkt(0) = qFeld.Pkt(1)
                    qNachbarFeld.Pkt(3) = qFeld.Pkt(2)
                    ' Both fields are written back into temp1.E; until then only the local copies
                    ' hold the new sizes and corners.
                    temp1.E.Item(t) = qFeld
                    temp1.E.Item(ind) = qNachbarFeld
                End If
            End If
        End If
        If (tmpfix.R = True) Then
            ri.H = -1
            ri.V = 0
            qNachbarFeld = sucheNachbarFeld(temp1, t, ri, ind, ex)
            If (ex = True) Then
                qGesamt = qFeld.GroesseH + qNachbarFeld.GroesseH
                qUrspr = GroesseH - qFeld.GroesseH
                If qUrspr >= qNachbarFeld.GroesseH Then
                    qUrspr = qNachbarFeld.GroesseH
                    verbindeFelderinDB(temp1, t, ri, verbunden)
                    aendereFeldGroesseHinDB = True
                    Exit Function
                Else
                    qFeld.GroesseH = GroesseH
                    qNachbarFeld.GroesseH = qGesamt - GroesseH
                    ' Here the left edge moves: pkt(0).x and pkt(3).x shift left by the growth.
                    ' The left neighbour's right corners pkt(1)/pkt(2) are set to match.
                    qFeld.Pkt(0).x = qFeld.Pkt(0).x - qUrspr
                    qFeld.Pkt(3).x = qFeld.Pkt(3).x - qUrspr
                    qNachbarFeld.Pkt(1) = qFeld.Pkt(0)
                    qNachbarFeld.Pkt(2) = qFeld.Pkt(3)
                    temp1.E.Item(t) = qFeld
                    temp1.E.Item(ind) = qNachbarFeld
                End If
            End If
        End If
        aendereFeldGroesseHinDB = False
    End Function

    ''' <summary>
    ''' Vertical counterpart of aendereFeldGroesseHinDB. tmpfix.U keeps the bottom edge and works
    ''' with the upper neighbour (V = 1); tmpfix.O keeps the top edge and works with the lower
    ''' neighbour. It returns True only after a merge.
    ''' </summary>
    Public Overloads Function aendereFeldGroesseVinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal GroesseV As Double, ByVal tmpfix As Fix) As Boolean
        Dim ex As Boolean
        Dim verbunden As Boolean
        Dim qGesamt As Double
        Dim qUrspr As Double ' Breite nach Vergrößerung, also vom verschobenen Feld
        Dim ind As Integer ' Index vom Nachbarfeld
        Dim qFeld As New Feld
        Dim qNachbarFeld As New Feld
        Dim q As Punkt
        Dim newPoints As New Punkt
        Dim newPointsx(3) As Punkt
        Dim pktOld0 As New Punkt  ' unten oben links
        Dim pktOld1 As New Punkt
        Dim pktOld2 As New Punkt
        Dim pktOld3 As New Punkt ' unten oben rechts
        Dim ri As Richtung  ' Richtung des nächsten Nachbarfeldes
        ind = 0
        ' A field at y = 0 always keeps its bottom edge; one reaching the facade's pkt(3).y always
        ' keeps its top edge. O wins if both apply.
        If (Me.FassadeDB.E(t).pkt(0).y = 0) Then
            tmpfix.U = True
            tmpfix.O = False
        End If
        If (Me.FassadeDB.E(t).pkt(3).y = FassadeDB.f.Pkt(3).y) Then
            tmpfix.O = True
            tmpfix.U = False
        End If
        qFeld = temp1.E.Item(t)
        If (tmpfix.U = True) Then
            ri.V = 1
            ri.H = 0
            qNachbarFeld = sucheNachbarFeld(temp1, t, ri, ind, ex)
            If (ex = True) Then
                qGesamt = qFeld.GroesseV + qNachbarFeld.GroesseV
                qUrspr = GroesseV - qFeld.GroesseV
                If qUrspr >= qNachbarFeld.GroesseV Then
                    verbindeFelderinDB(temp1, t, ri, verbunden)
                    aendereFeldGroesseVinDB = True
                    Exit Function
                Else
                    qFeld.GroesseV = GroesseV
                    qNachbarFeld.GroesseV = qGesamt - GroesseV
                    q = qFeld.Pkt(0)
                    newPointsx = SetPoints(qFeld, q)
                    qFeld.Pkt = newPointsx
                    ' After SetPoints, the upper neighbour's lower corners pkt(0)/pkt(1) are set
                    ' to the field's new upper corners pkt(3)/pkt(2).
                    qNachbarFeld.Pkt(0) = qFeld.Pkt(3)
                    qNachbarFeld.Pkt(1) = qFeld.Pkt(2)
                    temp1.E.Item(t) = qFeld
                    temp1.E.Item(ind) = qNachbarFeld
                End If
            End If
        End If
        If (tmpfix.O = True) Then
            ri.V = -1
            ri.H = 0
            qNachbarFeld = sucheNachbarFeld(temp1, t, ri, ind, ex)
            If (ex = True) Then
                qGesamt = qFeld.groessev + qNachbarFeld.groessev
                qUrspr = GroesseV - qFeld.groessev
                If qUrspr >= qNachbarFeld.groessev Then
                    qUrspr = qNachbarFeld.GroesseV
                    verbindeFelderinDB(temp1, t, ri, verbunden)
                    aendereFeldGroesseVinDB = True
                    Exit Function
                Else
                    qFeld.groessev = GroesseV
                    qNachbarFeld.groessev = qGesamt - GroesseV
                    ' The bottom edge moves down by the growth through pkt(0).y and pkt(1).y. The
                    ' lower neighbour's upper corners pkt(3)/pkt(2) follow.
                    qFeld.pkt(0).y = qFeld.pkt(0).y - qUrspr
                    qFeld.pkt(1).y = qFeld.pkt(1).y - qUrspr
                    qNachbarFeld.pkt(2) = qFeld.pkt(1)
                    qNachbarFeld.pkt(3) = qFeld.pkt(0)
                    temp1.E.Item(t) = qFeld
                    temp1.E.Item(ind) = qNachbarFeld
                End If
            End If
        End If
        aendereFeldGroesseVinDB = False
    End Function

#End Region

End Class
