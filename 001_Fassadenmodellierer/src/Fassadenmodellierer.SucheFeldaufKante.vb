' Finds, for one field of a facade, the indices of the other fields that touch it along one of its
' edges. sucheFeldaufKante picks the edge from the sign of Richtg.V and Richtg.H, then scans every
' field in temp1.E against it. If both V and H are nonzero, two edges are scanned and their hits
' are appended to the same list.
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System
Imports System.Collections
Imports System.Windows.Forms

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns Integer indices into temp1.E, not Feld objects; the list is empty when V and H are
    ''' both 0 or no field qualifies.
    ''' </summary>
    Public Function sucheFeldaufKante(ByRef temp1 As Fassade, ByVal t As Integer, ByVal Richtg As Richtung) As ArrayList
        Dim erstesan As New Feld
        Dim i As Integer

        Dim dimei As New ArrayList
        Dim ePunkt As New Punkt
        dimei.Clear()
        erstesan = temp1.E.Item(t) 'das feld wibbelt in abhängigkeit von den richtungsangaben auch die vom tempFassaden nach innen/links oberen weg
        If Richtg.V = 1 Then ' von links nach rechts ;_ also die oberen felder suchen
            For i = 0 To temp1.E.Count - 1 'das heisst nach unten suchen
                ' A candidate must have its pkt(0)-pkt(1) edge on the same y as field t's
                ' pkt(3)-pkt(2) edge; the equality is exact.
                If temp1.E.Item(i).pkt(0).y = temp1.E.Item(t).pkt(3).y Then
                    ' Overlap test with half-open ranges, so touching only at a corner does not
                    ' count. Example: t spans x 0..4; a field at 2..6 is added because 2 is in
                    ' [0,4); a field at 4..8 is not, because 4 is not below 4 and 8 is not at most
                    ' 4.
                    If temp1.E.Item(i).pkt(0).x >= temp1.E.Item(t).pkt(3).x And temp1.E.Item(i).pkt(0).x < temp1.E.Item(t).pkt(2).x Or temp1.E.Item(i).pkt(1).x > temp1.E.Item(t).pkt(3).x And temp1.E.Item(i).pkt(1).x <= temp1.E.Item(t).pkt(2).x Then
                        dimei.Add(i)
                    End If
                    ' A field that reaches past both ends of t fails the test above, so it is
                    ' caught here; the two tests exclude each other, so an index is not added
                    ' twice.
                    If temp1.E.Item(i).pkt(0).x < temp1.E.Item(t).pkt(3).x And temp1.E.Item(i).pkt(1).x > temp1.E.Item(t).pkt(2).x Then
                        dimei.Add(i)
                    End If
                End If
            Next
        End If
        ' Same scan mirrored: the candidate's pkt(3)-pkt(2) edge must lie on t's pkt(0)-pkt(1)
        ' edge.
        If Richtg.V = -1 Then ' von rechts nach links ; also die unteren felder suchen
            For i = 0 To temp1.E.Count - 1 ' das heisst nach oben suchen
                If temp1.E.Item(i).pkt(3).y = temp1.E.Item(t).pkt(0).y Then
                    If temp1.E.Item(i).pkt(2).x > temp1.E.Item(t).pkt(0).x And temp1.E.Item(i).pkt(2).x <= temp1.E.Item(t).pkt(1).x Or temp1.E.Item(i).pkt(3).x >= temp1.E.Item(t).pkt(0).x And temp1.E.Item(i).pkt(3).x < temp1.E.Item(t).pkt(1).x Then
                        dimei.Add(i)
                    End If
                    If temp1.E.Item(i).pkt(3).x < temp1.E.Item(t).pkt(0).x And temp1.E.Item(i).pkt(2).x > temp1.E.Item(t).pkt(1).x Then
                        dimei.Add(i)
                    End If
                End If
            Next
        End If
        ' Vertical edges: the candidate's left side pkt(0)/pkt(3) must share x with t's
        ' pkt(1)/pkt(2) side, and the overlap is tested on y.
        If Richtg.H = 1 Then ' von oben nach unten ; also die rechten felder suchen
            For i = 0 To temp1.E.Count - 1
                If temp1.E.Item(i).pkt(0).x = temp1.E.Item(t).pkt(1).x Then
                    If temp1.E.Item(i).pkt(0).y >= temp1.E.Item(t).pkt(1).y And temp1.E.Item(i).pkt(0).y < temp1.E.Item(t).pkt(2).y Or temp1.E.Item(i).pkt(3).y > temp1.E.Item(t).pkt(1).y And temp1.E.Item(i).pkt(3).y <= temp1.E.Item(t).pkt(2).y Then
                        dimei.Add(i)
                    End If
                    If temp1.E.Item(i).pkt(0).y < temp1.E.Item(t).pkt(1).y And temp1.E.Item(i).pkt(3).y > temp1.E.Item(t).pkt(2).y Then
                        dimei.Add(i)
                    End If
                End If
            Next
        End If
        ' Mirror of the block above: the candidate's pkt(1)/pkt(2) side must lie on t's
        ' pkt(0)/pkt(3) side.
        If Richtg.H = -1 Then ' von unten nach oben ; also die linken felder suchen
            For i = 0 To temp1.E.Count - 1
                If temp1.E.Item(i).pkt(1).x = temp1.E.Item(t).pkt(0).x Then
                    If temp1.E.Item(i).pkt(1).y >= temp1.E.Item(t).pkt(0).y And temp1.E.Item(i).pkt(1).y < temp1.E.Item(t).pkt(3).y Or temp1.E.Item(i).pkt(2).y > temp1.E.Item(t).pkt(0).y And temp1.E.Item(i).pkt(2).y <= temp1.E.Item(t).pkt(3).y Then
                        dimei.Add(i)
                    End If
                    If temp1.E.Item(i).pkt(1).y < temp1.E.Item(t).pkt(0).y And temp1.E.Item(i).pkt(2).y > temp1.E.Item(t).pkt(3).y Then
                        dimei.Add(i)
                    End If
                End If
            Next
        End If
        Return dimei

    End Function
End Class
