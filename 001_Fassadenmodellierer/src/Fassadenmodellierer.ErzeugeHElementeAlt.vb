#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Text

#End Region

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


#Region "Declarations"



    ''' <summary>
    ''' Rebuilds temp1.H from the panels in temp1.E. On each panel, Elementu and Elemento hold the H
    ''' index of the row that claimed that edge, and -1 means unclaimed. The first pass starts rows
    ''' at panels with no Elementu, the second at panels with no Elemento, and the rows are numbered
    ''' at the end.
    ''' </summary>
    Public Sub erzeugeHElementeold(ByRef temp1 As Fassade)

        Dim f As Int32 ' loopindex
        Dim sp As Element
        Dim i As Int32
        Dim p0, p1 As Punkt
        Dim ef As New Feld

        'erzeuge nur hElememnte aus der 6 Feldoberfläche

        ' Brauche nur untere Linie von Elementen Definition 
        ' ein Elementu ist ab p0 bis p1 gehend 


        ' p0 -----------p1
        ' I               I
        ' I               I
        ' I               I
        ' p2------------- p3


        p0 = New Punkt
        p1 = New Punkt
        ' zu erzeugende Elemente

        temp1.H.Clear()

        ' These three candidates are shared by all iterations and only their Laenge is reset after
        ' each panel, so they must be cleared before the next comparison.
        Dim se As New Element 'Element das von links unten ab p0 nach rechts gehend
        Dim oe As New Element ' Element das von links ab p2 nach rechts oben gehend
        Dim ce As New Element 'Element das unterhalb des Punktes p 1 liegt
        ' check ob elemento existiert, wenn ja, dann löschen

        For f = 0 To temp1.E.Count - 1

            ' Every search below tests for -1 as the unclaimed mark. Row indices start at 0, so -1
            ' never collides with a real row.
            If temp1.E(f).Elemento >= 0 Then


                temp1.E(f).Elemento = -1
            End If

            If temp1.E(f).Elementu >= 0 Then


                temp1.E(f).Elementu = -1
            End If

        Next


        ' Jetzt den Vektoren bilden daraus

        Dim ep As Int32 ' Element pointer

        ' ep always equals the index sp will get in H, because H was cleared above and ep grows by
        ' one with each Add. The marks set below therefore point into H.
        ep = 0


        For f = 0 To temp1.E.Count - 1

            If temp1.E(f).Elementu = -1 Then

                sp = New Element

                ' den erste punkt abfragen un sortieren
                ' wird immer von links ab p0 nach oben abgefragt

                ' aus dem Vektor und setze temp punkte 
                p0 = temp1.E(f).pkt(0)
                p1 = temp1.E(f).pkt(1)

                sp.pkt(0) = p0
                sp.pkt(1) = p1
                ' Length is the x distance between the two corners, e.g. pkt(0).x 0 and pkt(1).x
                ' 120 give 120.
                sp.Laenge = temp1.E(f).pkt(1).x - temp1.E(f).pkt(0).x
                ' The panel is marked before the searches, so a later f skips it as a row start.
                temp1.E(f).Elementu = ep

                ' temppunkt holen 
                p1 = temp1.E(f).pkt(0)

                ' Each match marks the found panel, and the condition then excludes it, so the
                ' loop ends after at most E.Count matches. Continue While restarts the scan at i =
                ' 0 from the new point, and Exit While is reached only after a full scan with no
                ' match.
                While 1
                    For i = 0 To temp1.E.Count - 1

                        'sucht ein Element nach oben
                        If temp1.E(i).pkt(3).x = p1.x And temp1.E(i).pkt(3).y = p1.y AndAlso temp1.E(i).Elemento = -1 Then


                            ce = New Element

                            ' Each step builds a new candidate from the row's start, so the last
                            ' match defines it: a start x of 0 and a matched pkt(2).x of 240 give
                            ' Laenge 240.
                            ce.pkt(0) = sp.pkt(0)
                            ce.pkt(1) = temp1.E(i).pkt(2)
                            ce.Laenge = temp1.E(i).pkt(2).x - sp.pkt(0).x
                            temp1.E(i).Elemento = ep

                            p1 = temp1.E(i).pkt(2)


                            Continue While

                        End If

                    Next

                    Exit While

                End While


                ' Each search starts again from panel f, not from where the previous search
                ' stopped.
                p1 = temp1.E(f).pkt(1)

                ' Elemente suchen oberen Punkt jetzt bearbeiten

                While 1
                    For i = 0 To temp1.E.Count - 1
                        'sucht ein Element nach oben
                        If temp1.E(i).pkt(3).x = p1.x And temp1.E(i).pkt(3).y = p1.y AndAlso temp1.E(i).Elemento = -1 Then


                            se = New Element

                            se.pkt(0) = sp.pkt(0)
                            se.pkt(1) = temp1.E(i).pkt(2)
                            se.Laenge = temp1.E(i).pkt(2).x - sp.pkt(0).x
                            temp1.E(i).Elemento = ep

                            p1 = temp1.E(i).pkt(2)


                            Continue While

                        End If

                    Next

                    Exit While

                End While

                ' Panels found here get Elementu set, so the first pass will not start another row
                ' at them.
                p1 = temp1.E(f).pkt(1)

                'Schaue oben links

                While 1
                    For i = 0 To temp1.E.Count - 1
                        'sucht ein Element nach oben
                        If temp1.E(i).pkt(0).x = p1.x And temp1.E(i).pkt(0).y = p1.y AndAlso temp1.E(i).Elementu = -1 Then


                            oe = New Element

                            oe.pkt(0) = sp.pkt(0)
                            oe.pkt(1) = temp1.E(i).pkt(1)
                            oe.Laenge = temp1.E(i).pkt(1).x - sp.pkt(0).x
                            temp1.E(i).Elementu = ep

                            p1 = temp1.E(i).pkt(1)


                            Continue While

                        End If

                    Next

                    Exit While

                End While


                'frage welches das Größte 
                ' dann das für sp nehmen

                If se.Laenge >= oe.Laenge AndAlso se.Laenge >= ce.Laenge AndAlso se.Laenge > 0 Then

                    ' verwende se für sp
                    sp.pkt(0) = se.pkt(0)
                    sp.pkt(1) = se.pkt(1)
                    sp.Laenge = se.Laenge

                ElseIf oe.Laenge > se.Laenge AndAlso oe.Laenge >= ce.Laenge Then

                    ' verwende oe für sp
                    sp.pkt(0) = oe.pkt(0)
                    sp.pkt(1) = oe.pkt(1)
                    sp.Laenge = oe.Laenge

                ElseIf ce.Laenge > se.Laenge AndAlso ce.Laenge > oe.Laenge Then

                    ' verwende ce für sp
                    sp.pkt(0) = ce.pkt(0)
                    sp.pkt(1) = ce.pkt(1)
                    sp.Laenge = ce.Laenge
                End If

                ' jetzt dürfte das größte Hement drinnen sein 
                temp1.H.Add(sp)

                'Element counter erhöhen 

                ep = ep + 1

            End If

            ' damit immer neue Elemente erzeugt werden 
            ' hier die Werte wieder auf Null setzen 

            ce.Laenge = 0
            ' This runs for every f, including panels that were skipped, so lengths from an
            ' earlier row never take part in a later comparison. If all three lengths are 0,
            ' as after this reset when nothing matched, no branch above applies and sp keeps panel
            ' f's own span.
            oe.Laenge = 0
            se.Laenge = 0


        Next

        ' Second pass: panels whose Elemento was not set by any chain in the first pass get a row
        ' running from pkt(3) to pkt(2).
        For f = 0 To temp1.E.Count - 1

            If temp1.E(f).Elemento = -1 Then

                sp = New Element

                ' den erste punkt abfragen un sortieren
                ' wird immer von links ab p0 nach oben abgefragt

                p0 = temp1.E(f).pkt(3)
                p1 = temp1.E(f).pkt(2)

                sp.pkt(0) = p0
                sp.pkt(1) = p1
                sp.Laenge = temp1.E(f).pkt(2).x - temp1.E(f).pkt(3).x
                temp1.E(f).Elemento = ep

                ' temppunkt holen 
                p1 = temp1.E(f).pkt(3)

                While 1
                    For i = 0 To temp1.E.Count - 1
                        'sucht ein Element nach oben 
                        If temp1.E(i).pkt(0).x = p1.x And temp1.E(i).pkt(0).y = p1.y AndAlso temp1.E(i).Elementu = -1 Then

                            ce = New Element

                            ce.pkt(0) = sp.pkt(0)
                            ce.pkt(1) = temp1.E(i).pkt(1)
                            ce.Laenge = temp1.E(i).pkt(1).x - sp.pkt(0).x
                            temp1.E(i).Elementu = ep

                            p1 = temp1.E(i).pkt(1)


                            Continue While

                        End If

                    Next

                    Exit While

                End While


                p1 = temp1.E(f).pkt(2)


                ' Elemente suchen Punkt rechts unten jetzt bearbeiten

                While 1
                    For i = 0 To temp1.E.Count - 1
                        'sucht ein Element nach oben
                        If temp1.E(i).pkt(0).x = p1.x And temp1.E(i).pkt(0).y = p1.y AndAlso temp1.E(i).Elementu = -1 Then


                            se = New Element

                            se.pkt(0) = sp.pkt(0)
                            se.pkt(1) = temp1.E(i).pkt(1)
                            se.Laenge = temp1.E(i).pkt(1).x - sp.pkt(0).x
                            temp1.E(i).Elementu = ep

                            p1 = temp1.E(i).pkt(1)


                            Continue While

                        End If

                    Next

                    Exit While

                End While


                p1 = temp1.E(f).pkt(2)

                'Schaue oben links

                While 1
                    For i = 0 To temp1.E.Count - 1
                        'sucht ein Element nach oben
                        If temp1.E(i).pkt(3).x = p1.x And temp1.E(i).pkt(3).y = p1.y AndAlso temp1.E(i).Elemento = -1 Then


                            oe = New Element

                            oe.pkt(0) = sp.pkt(0)
                            oe.pkt(1) = temp1.E(i).pkt(2)
                            oe.Laenge = temp1.E(i).pkt(2).x - sp.pkt(0).x
                            temp1.E(i).Elemento = ep

                            p1 = temp1.E(i).pkt(2)


                            Continue While

                        End If

                    Next

                    Exit While

                End While

                'frage welches das Größte 
                ' dann das für sp nehmen

                If se.Laenge >= oe.Laenge AndAlso se.Laenge >= ce.Laenge AndAlso se.Laenge > 0 Then

                    ' verwende se für sp
                    sp.pkt(0) = se.pkt(0)
                    sp.pkt(1) = se.pkt(1)
                    sp.Laenge = se.Laenge

                ElseIf oe.Laenge > se.Laenge AndAlso oe.Laenge >= ce.Laenge Then

                    ' verwende oe für sp
                    sp.pkt(0) = oe.pkt(0)
                    sp.pkt(1) = oe.pkt(1)
                    sp.Laenge = oe.Laenge

                ElseIf ce.Laenge > se.Laenge AndAlso ce.Laenge > oe.Laenge Then

                    ' verwende ce für sp
                    sp.pkt(0) = ce.pkt(0)
                    sp.pkt(1) = ce.pkt(1)
                    sp.Laenge = ce.Laenge
                End If

                ' jetzt dürfte das größte Element drinnen sein 

                temp1.H.Add(sp)

                'Element counter erhöhen 

                ep = ep + 1


            End If


            ce.Laenge = 0
            oe.Laenge = 0
            se.Laenge = 0


        Next

        For f = 0 To temp1.H.Count - 1

            ' position matches the index in H, the same number stored in Elementu and Elemento.
            temp1.H(f).position = f

        Next


    End Sub

#End Region


End Class
