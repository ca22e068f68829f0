' Merges neighbouring rows or columns of a facade grid and rebuilds which fields belong to each
' row and column. A merge takes the row from temp1.Z or the column from temp1.S, adds the
' neighbour's size, recomputes its corners with SetPoints, removes the neighbour and lowers the
' division count. It then calls aktZeilenundIndex or aktSpaltenundIndex. A separate pass deletes
' fields of zero width or height from E. The older index routines assign each field to the row or
' column whose span holds the field's first corner.
Option Strict Off
Option Explicit On 
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


#Region "Feld"

    ''' <summary>
    ''' The sign of richtg.V picks the partner: positive joins row z+1, negative joins row z-1, and
    ''' zero changes nothing. The last row cannot join upward and the first cannot join downward.
    ''' For example, heights 100 and 50 become 150, and TeilungV drops by one.
    ''' </summary>
    Public Sub verbindeZeileinDB(ByRef temp1 As Fassade, ByVal z As Integer, ByVal richtg As Richtung)
        Dim a As New Feld
        Dim intersectPoint As New Punkt
        Dim pointA() As Punkt = {New Punkt, New Punkt, New Punkt, New Punkt}
        Dim temp As New Feld
        Dim feed As Boolean = False
        temp = temp1.Z.Item(z)
        If richtg.V > 0 Then
            If z = temp1.Z.Count - 1 Then
            Else
                a = temp1.Z.Item(z + 1)
                temp.GroesseV += a.GroesseV
                ' Joining forward keeps the row's own first point as the origin of the recomputed
                ' corners.
                intersectPoint = temp.Pkt(0)
                pointA = SetPoints(temp, intersectPoint)
                temp.Pkt = pointA
                ' Writing back at z before RemoveAt(z + 1) is safe, because removing a later item
                ' leaves index z unchanged.
                temp1.Z.Item(z) = temp
                temp1.Z.RemoveAt(z + 1)
                temp1.f.TeilungV -= 1
            End If
        End If
        If richtg.V < 0 Then
            If z = 0 Then
            Else
                a = temp1.Z.Item(z - 1)
                temp.GroesseV += a.GroesseV
                ' Joining backward takes the removed neighbour's first point as the new origin,
                ' because the merged row now begins there.
                intersectPoint = a.Pkt(0)
                pointA = SetPoints(temp, intersectPoint)
                temp.Pkt = pointA
                temp1.Z.Item(z) = temp
                ' After RemoveAt(z - 1) the merged row moves to index z - 1, so indices held
                ' elsewhere are stale until the refresh below.
                temp1.Z.RemoveAt(z - 1)
                temp1.f.TeilungV -= 1
            End If
        End If
        aktZeilenundIndex(temp1)

    End Sub
    Sub verbindeSpalteninDB(ByRef temp1 As Fassade, ByVal s As Integer, ByVal richtg As Richtung)
        Dim a As New Feld
        Dim intersectPoint As New Punkt
        Dim pointA() As Punkt = {New Punkt, New Punkt, New Punkt, New Punkt}
        Dim temp As New Feld
        Dim feed As Boolean = False
        temp = temp1.S.Item(s)
        ' The same scheme as the row merge, but along richtg.H, with GroesseH and TeilungH.
        If richtg.H > 0 Then
            If s = temp1.S.Count - 1 Then
            Else
                a = temp1.S.Item(s + 1)
                temp.GroesseH += a.GroesseH
                intersectPoint = temp.Pkt(0)
                pointA = SetPoints(temp, intersectPoint)
                temp.Pkt = pointA
                temp1.S.Item(s) = temp
                temp1.S.RemoveAt(s + 1)
                temp1.f.TeilungH -= 1
            End If
        End If

        If richtg.H < 0 Then
            If s = 0 Then
            Else
                a = temp1.S.Item(s - 1)
                temp.GroesseH += a.GroesseH
                intersectPoint = a.Pkt(0)
                pointA = SetPoints(temp, intersectPoint)
                temp.Pkt = pointA
                temp1.S.Item(s) = temp
                temp1.S.RemoveAt(s - 1)
                temp1.f.TeilungH -= 1
            End If
        End If
        aktSpaltenundIndex(temp1)
    End Sub
    Sub entfernenullfelderinDB(ByRef temp1 As Fassade)
        Dim i As Integer
        Dim aktFeld As New Feld
RT:
        ' The For bound is fixed when the loop starts, while RemoveAt shifts later items. The GoTo
        ' restarts the scan after each removal, so no field is skipped and no index runs past the
        ' end.
        For i = 0 To temp1.E.Count - 1
            aktFeld = temp1.E.Item(i)
            If aktFeld.GroesseH = 0 Or aktFeld.GroesseV = 0 Then
                temp1.E.RemoveAt(i)
                GoTo RT
            End If
        Next

    End Sub
    Public Sub aktZeilenIndexalt(ByRef temp1 As Fassade)
        Dim FeldIndex As Integer
        Dim Fensterpunkt As New Punkt
        Dim Suchpunkt1 As New Punkt
        Dim Suchpunkt2 As New Punkt

        Dim j As Integer
        Dim i As Integer
        ' Member lists are cleared first, so fields are not listed twice on repeated calls.
        For i = 0 To temp1.Z.Count - 1 'Indizes in allen Zeilen  löschen 
            temp1.Z.Item(i).member.clear()
        Next
        For FeldIndex = 0 To temp1.E.Count - 1 'Alle Felder durchlaufen
            For j = 0 To temp1.Z.Count - 1 'Alle Zeilen durchlaufen
                Fensterpunkt = temp1.Z.Item(j).pkt(0)
                Suchpunkt1 = temp1.E.Item(FeldIndex).pkt(0) 'Suchpunkt ist unterer linker Punkt
                Suchpunkt2 = temp1.Z.Item(j).pkt(3)
                ' The test uses a half-open span from pkt(0).y up to but not including pkt(3).y.
                ' With rows spanning 0–100 and 100–200, a field at y = 100 goes only to the second
                ' row. A field outside every span keeps its old PositionV.
                If Suchpunkt1.y >= Fensterpunkt.y AndAlso Suchpunkt1.y < Suchpunkt2.y Then
                    temp1.Z.Item(j).member.add(FeldIndex)
                    temp1.E(FeldIndex).PositionV = j 'Die Position des Feldes wird eingetragen.
                End If
            Next
        Next
        For i = 0 To temp1.Z.Count - 1 'Anzahl der Felder in Zeilen eintragen
            ' Teilungh then holds how many fields start inside that row.
            temp1.Z.Item(i).Teilungh = temp1.Z.Item(i).member.count
        Next

    End Sub
    Public Sub aktSpaltenIndexalt(ByRef temp1 As Fassade)
        Dim FeldIndex As Integer
        Dim Fensterpunkt As New Punkt
        Dim Suchpunkt1 As New Punkt
        Dim Suchpunkt2 As New Punkt

        Dim j As Integer
        Dim i As Integer
        For i = 0 To temp1.S.Count - 1 'Indizes in allen Spalten  löschen 
            temp1.S.Item(i).member.clear()
        Next
        For FeldIndex = 0 To temp1.E.Count - 1 'Alle Felder durchlaufen
            For j = 0 To temp1.S.Count - 1 'Alle Spalten durchlaufen
                Fensterpunkt = temp1.S.Item(j).pkt(0)
                Suchpunkt1 = temp1.E.Item(FeldIndex).pkt(0) 'Suchpunkt ist unterer linker Punkt
                Suchpunkt2 = temp1.S.Item(j).pkt(1)
                ' Columns use the x range from pkt(0) to pkt(1), half-open like the row test.
                If Suchpunkt1.x >= Fensterpunkt.x AndAlso Suchpunkt1.x < Suchpunkt2.x Then
                    temp1.S.Item(j).member.add(FeldIndex)
                    temp1.E(FeldIndex).Positionh = j 'Die Position des Feldes wird eingetragen.
                End If
            Next
        Next
        For i = 0 To temp1.S.Count - 1 'Anzahl der Felder in Spalten eintragen
            ' Teilungv then holds how many fields start inside that column.
            temp1.S.Item(i).Teilungv = temp1.S.Item(i).member.count
        Next
    End Sub


#End Region


End Class
