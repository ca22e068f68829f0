Option Strict Off
Option Explicit On

Partial Public Class Fassadenmodellierer
	Inherits System.Windows.Forms.Form
	
    ''''''''''''''''''''''''''''''''''''''''''''''''''
    '         Änderungen an der Datenstruktur      '
    ''''''''''''''''''''''''''''''''''''''''''''''''''

    'Öffentliche SUB setzeFeldGroesseV
    Public Sub setzeFeldGroesseVinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal GroesseV As Double, ByVal tmpfix As Fix)
        ' Corner order used throughout: Pkt(0) lower left, Pkt(1) lower right, Pkt(2) upper right,
        ' Pkt(3) upper left, with y growing upward.
        Dim delta As Double
        Dim richtg As Richtung
        Dim RefPkt As Punkt
        Dim tmpPt(3) As Punkt
        Dim tmpF As New Feld ' temporäre Datenstruktur 
        
        richtg = New Richtung
        RefPkt = New Punkt
        'aktuelles Feld tmpF zuweisen


        tmpF = temp1.E.Item(t)

        ' Example: GroesseV 2 changed to 3 gives delta 1. With U fixed the upper corners rise by
        ' 1; with O fixed the lower corners drop by 1. Only this field's corners change here;
        ' adjacent fields are not adjusted.
        delta = GroesseV - tmpF.GroesseV

        'prüfen ob Spalte von unten oder oben geändert werden soll

        If tmpfix.U = True Then
            'Spalte von unten erweitern
            richtg.V = 1
            richtg.H = 0
            'neue Größe zuweisen
            tmpF.GroesseV = GroesseV
            'neue Punkte berechnen
            tmpF.Pkt(2).y = tmpF.Pkt(2).y + delta
            tmpF.Pkt(3).y = tmpF.Pkt(3).y + delta

            temp1.E.Item(t) = tmpF


        End If

        If tmpfix.O = True Then
            'Spalte von oben erweitern
            richtg.V = -1
            richtg.H = 0
            'neue Größe zuweisen
            tmpF.GroesseV = GroesseV
            'neue Punkte berechnen
            tmpF.Pkt(0).y = tmpF.Pkt(0).y - delta
            tmpF.Pkt(1).y = tmpF.Pkt(1).y - delta
            temp1.E.Item(t) = tmpF

        End If
    End Sub

    'Öffentliche SUB setzeFeldGroesseH
    Public Sub setzeFeldGroesseHinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal Groesseh As Double, ByVal tmpfix As Fix)
        Dim delta As Double
        Dim richtg As Richtung
        Dim RefPkt As Punkt
        Dim tmpPt(3) As Punkt
        Dim tmpF As New Feld ' temporäre Datenstruktur 
        richtg = New Richtung
        RefPkt = New Punkt
        'aktuelles Feld tmpF zuweisen


        tmpF = temp1.E.Item(t)
        ' With L fixed the right corners Pkt(1) and Pkt(2) move by delta; with R fixed the left
        ' corners move the opposite way. Width 3 changed to 2.5 gives delta -0.5.
        delta = Groesseh - tmpF.GroesseH

        'prüfen ob Spalte von links oder rechts geändert werden soll

        If tmpfix.L = True Then
            'Spalte von links vergrößern
            richtg.V = 0
            richtg.H = 1
            'neue Größe zuweisen
            tmpF.GroesseH = Groesseh
            'neue Punkte berechnen
            tmpF.Pkt(1).x = tmpF.Pkt(1).x + delta
            tmpF.Pkt(2).x = tmpF.Pkt(2).x + delta

            temp1.E.Item(t) = tmpF

        End If
        If tmpfix.R = True Then
            'Spalte von rechts vergrößern

            richtg.V = 0
            richtg.H = -1
            'neue Größe zuweisen
            tmpF.GroesseH = Groesseh
            'neue Punkte berechnen
            tmpF.Pkt(0).x = tmpF.Pkt(0).x - delta
            tmpF.Pkt(3).x = tmpF.Pkt(3).x - delta

            temp1.E.Item(t) = tmpF
        End If
    End Sub

    ''' <summary>
    ''' True when pkt lies on the outer boundary of FassadeDB.f on the side richtg points to. Only
    ''' the values -1 and 1 count here, while sucheNachbarFeld tests only the sign.
    ''' </summary>
    Public Function randpunkt(ByVal pkt As Punkt, ByVal richtg As Richtung) As Boolean
        Dim tmpF As New Feld ' temporäre Datenstruktur 
        
        tmpF = FassadeDB.f
        randpunkt = False
        If tmpF.Pkt(0).x = pkt.x And richtg.H = -1 Then randpunkt = True 'Horizontaler Vektor nach links, tmpF.Pkt(0) = Randpunkt Grundfläche

        If tmpF.Pkt(1).x = pkt.x And richtg.H = 1 Then randpunkt = True 'Horizontaler Vektor nach rechts, tmpF.Pkt(1) = Randpunkt Grundfläche

        If tmpF.Pkt(0).y = pkt.y And richtg.V = -1 Then randpunkt = True 'Vertikaler Vektor nach unten, tmpF.Pkt(0) = Randpunkt Grundfläche

        If tmpF.Pkt(3).y = pkt.y And richtg.V = 1 Then randpunkt = True 'Vertikaler Vektor nach oben, tmpF.Pkt(3) = Randpunkt Grundfläche

    End Function


    'Aufgabe: prueft ob das HElemnt einer Spalte auf dem Boden der Fassade liegt
    'Eingabe: Punkt eines Element, Richtung des Aufrufenden Elements
    'Ausgabe: true= Element liegt am Boden, false sonst

    Public Function RandElementH(ByVal HElement As Element, ByVal richtg As Richtung) As Boolean

        RandElementH = False
        'abfrage ob der vector nach unten zeigt
        If richtg.V = -1 Then
            'abfrage ob das Horizontale Element der Spalte am Boden liegt (vgl. Punkte der Grundfläche tmpF.Pkt(0) und tmpF.Pkt(3))
            If HElement.Pkt(0).y = FassadeDB.f.Pkt(0).y And HElement.Pkt(1).y = FassadeDB.f.Pkt(0).y Then
                RandElementH = True
            End If
        End If
        'abfrage ob der vector nach oben zeigt
        If richtg.V = 1 Then
            'Abfrage ob das Horizontale Element der Spalte am oberen Ende der Grundfläche liegt
            If HElement.Pkt(0).y = FassadeDB.f.Pkt(3).y And HElement.Pkt(1).y = FassadeDB.f.Pkt(3).y Then
                RandElementH = True
            End If
        End If
    End Function

    'Aufgabe: prueft ob das VElement einer Zeile am Rand liegt
    'Eingabe: vElemnt einer Zeile, Richtung des Aufrufenden Elements
    'Ausgabe: true= Element liegt am Rand, false sonst
    Public Function RandElementV(ByVal VElement As Element, ByVal richtg As Richtung) As Boolean
        RandElementV = False
        'Wenn vector nach links zeigt
        If richtg.H = -1 Then
            'abfragen ob vElment am linken Rand der Grundfläche liegt (vgl. Punkte der GRundfläche)
            If VElement.Pkt(0).x = FassadeDB.f.Pkt(0).x And VElement.Pkt(1).x = FassadeDB.f.Pkt(0).x Then
                RandElementV = True
            End If
        End If

        'Wenn Vector nach rechts zeigt
        If richtg.H = 1 Then
            'abfragen ob VElement am rechten Rand der Grundfläche liegt
            If VElement.Pkt(0).x = FassadeDB.f.Pkt(1).x And VElement.Pkt(1).x = FassadeDB.f.Pkt(1).x Then
                RandElementV = True
            End If
        End If
    End Function

    'Aufgabe: Prüft ob sich in richtung eines vectors (richtg) ein Nachbarfeld befindet. 
    'Eingabe: index des Feldes t, richtung des vectors Richtg
    'Ausgabe: Nachbarfeld, j= index des nBfeldes, treffer=true: nachbarfeld gefunden, treffer=false: nachbarfeld nich gefunden
    Public Function sucheNachbarFeld(ByRef temp1 As Fassade, ByVal t As Integer, ByVal Richtg As Richtung, ByRef j As Integer, ByRef treffer As Boolean) As Feld
        Dim i As Integer
        Dim idx As Integer
        Dim tmpF, tmpnBF As Feld


        treffer = False


        'aktuelles Feld tmpF zuweisen


        tmpF = temp1.E.Item(t)


        'bedingung erfüllt wenn der vector nach oben zeigt 
        If Richtg.V > 0 Then

            'prüfen  ob PKt3 Pkt2 am Randpunkt liegen
            If randpunkt(tmpF.Pkt(3), Richtg) = True And randpunkt(tmpF.Pkt(2), Richtg) = True Then
                ' Feld oberen Rand erreicht. Es kann kein weiteres Nachbarfeld gesucht werden
                treffer = False
                Return tmpnBF
            End If


            ' Circular search starting just after t: with Count 5 and t = 3, idx runs 4, 0, 1, 2,
            ' 3. The first field of nonzero size whose lower-left corner lies on this field's
            ' upper-left corner decides the outcome. If its lower-right corner is not on this
            ' field's upper-right corner, the widths differ and the search ends without a hit.
            For i = 0 To temp1.E.Count - 1

                'suche von aktuellem index aus nach oben sonst vom anfang an

                idx = t + i + 1
                If idx > temp1.E.Count - 1 Then idx = idx - temp1.E.Count

                ' Corners are compared with exact Double equality, so shared edges must carry
                ' identical coordinates.
                If temp1.E(idx).GroesseV <> 0 And temp1.E(idx).GroesseH <> 0 And temp1.E(idx).pkt(0).x = tmpF.Pkt(3).x And temp1.E(idx).pkt(0).y = tmpF.Pkt(3).y Then
                    'PKt 3 des aktuellen Feldes liegt im Bereich des untersuchten FEldes. Gefahr des gegenseitigen "Auffressens" besteht
                    If temp1.E(idx).pkt(1).x = tmpF.Pkt(2).x And temp1.E(idx).pkt(1).y = tmpF.Pkt(2).y Then

                        treffer = True
                        ' j is set only on a hit. On every other return the caller's value is left
                        ' as it was.
                        j = idx
                        tmpnBF = temp1.E(idx)

                        Return tmpnBF

                    Else
                        treffer = False
                        Return tmpnBF
                    End If
                End If

            Next i

        End If

        ' When both components of Richtg are set, the vertical search runs first. The horizontal
        ' search runs only if the vertical one returned nothing, either by hit, mismatch or facade
        ' edge.
        If Richtg.V < 0 Then

            'überprüfen ob Element pkt0, pkt1 am Randpunkt liegen
            If randpunkt(tmpF.Pkt(0), Richtg) = True And randpunkt(tmpF.Pkt(1), Richtg) = True Then
                treffer = False
                Return tmpnBF
            End If


            For i = 0 To temp1.E.Count - 1

                'suche von aktuellem index aus nach unten sonst vom ende an

                idx = t - i - 1
                If idx < 0 Then idx = idx + temp1.E.Count


                'untere punkte des aktuellen element mit oberen Punkten untersuchter FEldfer abgleichen. Gefahr des "Auffressens"

                If temp1.E(idx).GroesseV <> 0 And temp1.E(idx).GroesseH <> 0 And temp1.E(idx).pkt(3).x = tmpF.Pkt(0).x And temp1.E(idx).pkt(3).y = tmpF.Pkt(0).y Then
                    'punkt 3 des untersuchten Feldes liegt auf dem aktuellen Feld

                    If temp1.E(idx).pkt(2).x = tmpF.Pkt(1).x And temp1.E(idx).pkt(2).y = tmpF.Pkt(1).y Then
                        'Punkt 2 des untersuchten FEldes auf Übereinstimmung  überprüfen
                        treffer = True
                        j = idx
                        tmpnBF = temp1.E(idx)
                        Return tmpnBF
                    Else
                        treffer = False
                        Return tmpnBF
                    End If
                End If

            Next i

        End If

        If Richtg.H > 0 Then
            'überprüfen ob Element pkt1, pkt2 am Randpunkt liegen
            If randpunkt(tmpF.Pkt(1), Richtg) = True And randpunkt(tmpF.Pkt(2), Richtg) = True Then
                treffer = False
                Return tmpnBF
            End If

            For i = 0 To temp1.E.Count - 1
                'suche von aktuellem index aus nach rechts sonst vom anfang an

                idx = t + i + 1

                If idx > temp1.E.Count - 1 Then idx = idx - temp1.E.Count


                If temp1.E(idx).GroesseV <> 0 And temp1.E(idx).GroesseH <> 0 And temp1.E(idx).pkt(0).x = tmpF.Pkt(1).x And temp1.E(idx).pkt(0).y = tmpF.Pkt(1).y Then
                    If temp1.E(idx).pkt(3).x = tmpF.Pkt(2).x And temp1.E(idx).pkt(3).y = tmpF.Pkt(2).y Then

                        treffer = True
                        j = idx
                        tmpnBF = temp1.E(idx)
                        Return tmpnBF
                    Else
                        treffer = False
                        Return tmpnBF
                    End If
                End If

            Next i
        End If

        If Richtg.H < 0 Then
            'überprüfen ob Element pkt 0 und pkt 3 am randpunkt liegen
            If randpunkt(tmpF.Pkt(0), Richtg) = True And randpunkt(tmpF.Pkt(3), Richtg) = True Then
                treffer = False
                Return tmpnBF
            End If

            For i = 0 To temp1.E.Count - 1

                'suche von aktuellem index aus nach links sonst vom ende an

                idx = t - i - 1
                If idx < 0 Then idx = idx + temp1.E.Count

                If temp1.E(idx).GroesseV <> 0 And temp1.E(idx).GroesseH <> 0 And temp1.E(idx).pkt(2).x = tmpF.Pkt(3).x And temp1.E(idx).pkt(2).y = tmpF.Pkt(3).y Then
                    If temp1.E(idx).pkt(1).x = tmpF.Pkt(0).x And temp1.E(idx).pkt(1).y = tmpF.Pkt(0).y Then
                        treffer = True
                        j = idx
                        tmpnBF = temp1.E(idx)
                        Return tmpnBF
                    Else
                        treffer = False
                        Return tmpnBF
                    End If
                End If


            Next i
        End If

        Return tmpnBF
    End Function

    'Public Sub verbindeFelderinDB
    'Aufgabe: verbindet zwei Felder der Globalen Liste zu einem, sofern sie denselben punkt teilen und sich in eine Richtung der vektoren ein feld findet
    'Eingabe: index des Feldes t, richtung des vector richtg
    'Ausgabe: erfolg : erfolg = true verbindung erfolgt, falls false keine verbinung erfolgt
    Public Sub verbindeFelderinDB(ByRef temp1 As Fassade, ByVal t As Integer, ByVal richtg As Richtung, ByRef erfolg As Boolean)
        Dim k As Integer
        Dim tmpnBF, tmpF As New Feld
        Dim RefPkt0D, RefPkt0A, RefPkt1A, RefPkt2A, RefPkt3A As Punkt
        Dim tmpPt(3) As Punkt
        Dim FeldGrW, FeldGrH As Double
        Dim deltaV, deltaH As Double
        Dim verbindenQ As Boolean
        Dim nBQ As Boolean = False

        RefPkt0D = New Punkt
        RefPkt0A = New Punkt
        RefPkt1A = New Punkt
        RefPkt2A = New Punkt
        RefPkt3A = New Punkt

        'aktuelles Feld tmpF zuweisen


        tmpF = temp1.E.Item(t)

        'suche nach Nachbarfeld
        tmpnBF = sucheNachbarFeld(temp1, t, richtg, k, nBQ)
        verbindenQ = True

        If nBQ = True And verbindenQ = True Then
            '########################################
            'wenn Nachbarfeld gefunden

            'mögliche Nachbarpositionen  richtg.v > 0 nachbar ist oben, richtg.v < 0 nachbar ist unten, richtg.h > 0 nachbar ist rechts, richtg.h < 0 nachbar ist links
            'FÄLLE BEARBEITEN ______________________ FÄLLE BEARBEITEN


            If richtg.V > 0 Then
                '------------------------------------------------------------
                'Nachbar ist oben
                ' Feldgröße berechnen 
                FeldGrW = tmpF.GroesseV + tmpnBF.GroesseV
                ' The merged height is the sum, e.g. 2 + 1.5 = 3.5, so deltaV equals the
                ' neighbour's height.
                deltaV = FeldGrW - tmpF.GroesseV
                'neue Größe zuweisen
                tmpF.GroesseV = FeldGrW

                ' The neighbour's size is zeroed only after it was added into FeldGrW.
                tmpnBF.GroesseV = 0

                RefPkt0D = tmpF.Pkt(0)
                RefPkt2A = tmpnBF.Pkt(2)
                RefPkt3A = tmpnBF.Pkt(3)

                'neue Punkte des Feldes aus dem Referenzpunkt berechnen
                tmpF.Pkt = SetPoints(tmpF, RefPkt0D)

                ' After SetPoints the upper corners are taken from the neighbour itself, so the
                ' merged edge keeps the exact coordinates that adjacent fields are matched
                ' against.
                tmpF.Pkt(2).x = RefPkt2A.x
                tmpF.Pkt(2).y = RefPkt2A.y

                tmpF.Pkt(3).x = RefPkt3A.x
                tmpF.Pkt(3).y = RefPkt3A.y

                'Punkte der Nachbarn berechnen
                tmpnBF.Pkt(0) = tmpnBF.Pkt(3)
                tmpnBF.Pkt(1) = tmpnBF.Pkt(2)

            End If

            If richtg.V < 0 Then
                '------------------------------------------------------------
                'Nachbar ist unten

                FeldGrW = tmpF.GroesseV + tmpnBF.GroesseV
                deltaV = FeldGrW - tmpF.GroesseV
                'neue Größe zuweisen
                tmpF.GroesseV = FeldGrW
                tmpnBF.GroesseV = 0

                RefPkt0D = tmpF.Pkt(0)
                RefPkt0A = tmpnBF.Pkt(0)
                RefPkt1A = tmpnBF.Pkt(1)

                'Feldpunkte neu berechnen und in datenstruktur speichern
                RefPkt0D.y = RefPkt0D.y - deltaV

                tmpF.Pkt = SetPoints(tmpF, RefPkt0D)

                ' The lower corners come from the neighbour for the same exact-match reason.
                tmpF.Pkt(0).x = RefPkt0A.x
                tmpF.Pkt(0).y = RefPkt0A.y

                tmpF.Pkt(1).x = RefPkt1A.x
                tmpF.Pkt(1).y = RefPkt1A.y

                'Punkte des Nachbarn berechnen
                tmpnBF.Pkt(3) = tmpnBF.Pkt(0)
                tmpnBF.Pkt(2) = tmpnBF.Pkt(1)
            End If

            If richtg.H > 0 Then
                '------------------------------------------------------------
                'Nachbar ist rechts
                FeldGrH = tmpF.GroesseH + tmpnBF.GroesseH
                deltaH = FeldGrH - tmpF.GroesseH
                'neue Größe zuweisen
                tmpF.GroesseH = FeldGrH

                tmpnBF.GroesseH = 0

                RefPkt0D = tmpF.Pkt(0)
                RefPkt1A = tmpnBF.Pkt(1)
                RefPkt2A = tmpnBF.Pkt(2)

                'Feldpunkte neu berechnen und in datenstruktur speichern
                tmpF.Pkt = SetPoints(tmpF, RefPkt0D)
                tmpF.Pkt(1).x = RefPkt1A.x
                tmpF.Pkt(1).y = RefPkt1A.y

                tmpF.Pkt(2).x = RefPkt2A.x
                tmpF.Pkt(2).y = RefPkt2A.y

                'Punkte des nachbarn berechnen
                tmpnBF.Pkt(0) = tmpnBF.Pkt(1)
                tmpnBF.Pkt(3) = tmpnBF.Pkt(2)
            End If

            If richtg.H < 0 Then
                '------------------------------------------------------------
                'Nachbar ist links


                FeldGrH = tmpF.GroesseH + tmpnBF.GroesseH
                deltaH = FeldGrH - tmpF.GroesseH
                'neue Größe zuweisen
                tmpF.GroesseH = FeldGrH

                tmpnBF.GroesseH = 0

                RefPkt0D = tmpF.Pkt(0)
                RefPkt0A = tmpnBF.Pkt(0)
                RefPkt3A = tmpnBF.Pkt(3)

                'Feldpunkte neu berechnen und in datenstruktur speichern
                RefPkt0D.x = RefPkt0D.x - deltaH

                tmpF.Pkt = SetPoints(tmpF, RefPkt0D)

                tmpF.Pkt(0).x = RefPkt0A.x
                tmpF.Pkt(0).y = RefPkt0A.y

                tmpF.Pkt(3).x = RefPkt3A.x
                tmpF.Pkt(3).y = RefPkt3A.y

                'neue Punkte des Nachbarn berechnen
                tmpnBF.Pkt(1) = tmpnBF.Pkt(0)
                tmpnBF.Pkt(2) = tmpnBF.Pkt(3)

            End If

            ' Both fields are written back. The absorbed neighbour keeps its list slot with size 0
            ' and its edge collapsed, so the indices of all other fields stay valid.
            erfolg = True
            temp1.E.Item(t) = tmpF
            temp1.E.Item(k) = tmpnBF

        Else
            erfolg = False

        End If

    End Sub

    'Die Sub aendereFeldRand geht das ganze Feld der Fassade durch und ändert die Ränder auf den Neuen Wert
    Public Sub aendereFeldRand(ByRef temp1 As Fassade, ByVal t As Integer, ByVal richtg As Richtung, ByVal rand As Integer, ByRef erfolg As Boolean)
        Dim k As Integer
        Dim tmpF, tmpnBF As New Feld
        Dim nBQ As Boolean

        erfolg = False

        ' A field on the facade edge has no neighbour on that side, so only its own element
        ' changes. The boundary test uses temp1.f, whereas the neighbour search checks against
        ' FassadeDB.f. Only the first matching direction component in the ElseIf chain is handled.
        tmpF = temp1.E.Item(t)

        'wenn richtungsvector nach oben zeigt und der punkt 3 des feldes auf dem Rand liegt
        If richtg.V > 0 AndAlso tmpF.Pkt(3).y = temp1.f.Pkt(3).y Then
            'hier substitution der variable durch neue Variable
            tmpF.ElementO = rand
            temp1.E.Item(t) = tmpF
            erfolg = True

            'wenn der Richtungsvector nach unten zeigt
        ElseIf richtg.V < 0 AndAlso tmpF.Pkt(0).y = temp1.f.Pkt(0).y Then
            tmpF.ElementU = rand
            temp1.E.Item(t) = tmpF
            erfolg = True
            'wenn der richtungsvector nach rechts zeigt
        ElseIf richtg.H > 0 AndAlso tmpF.Pkt(1).x = temp1.f.Pkt(1).x Then
            tmpF.ElementR = rand
            temp1.E.Item(t) = tmpF
            erfolg = True
            'wenn der richtungsvsector nach links zeigt
        ElseIf richtg.H < 0 AndAlso tmpF.Pkt(0).x = temp1.f.Pkt(0).x Then
            tmpF.ElementL = rand
            temp1.E.Item(t) = tmpF
            erfolg = True
        Else

            ' An inner edge is shared, so it is set on both fields. If no neighbour with exactly
            ' the same edge exists, nothing changes and erfolg stays False.
            tmpnBF = sucheNachbarFeld(temp1, t, richtg, k, nBQ)

            'wenn Nachbarfeld gefunden dann Elemente abgleichenn nur worst case
            If nBQ = True Then
                'mögliche Nachbarpositionen  richtg.v > 0 nachbar ist oben, richtg.v < 0 nachbar ist unten, richtg.h > 0 nachbar ist rechts, richtg.h < 0 nachbar ist links

                If richtg.V > 0 Then
                    tmpF.ElementO = rand
                    tmpnBF.ElementU = rand
                End If

                If richtg.V < 0 Then
                    tmpF.ElementU = rand
                    tmpnBF.ElementO = rand
                End If

                If richtg.H > 0 Then
                    tmpF.ElementR = rand
                    tmpnBF.ElementL = rand
                End If

                If richtg.H < 0 Then
                    tmpF.ElementL = rand
                    tmpnBF.ElementR = rand
                End If

                temp1.E.Item(k) = tmpnBF
                temp1.E.Item(t) = tmpF

                erfolg = True
            Else
                erfolg = False
            End If
        End If

    End Sub
    Public Sub aendereZeilenGroesseVinDB(ByRef temp1 As Fassade, ByVal z As Integer, ByVal GroesseV As Double, ByVal tmpfix As Fix)
        Dim delta As Double
        Dim cnt As Integer = 0
        Dim richtg As Richtung
        Dim tmpF, nbrF As New Feld
        Dim RefPkt As Punkt = New Punkt
        Dim tmpPt(3) As Punkt
        Dim errorQ As Boolean = False


        'Negativ kontrollieren, bei Mausbewegung Transformationen nur durchführen, wen der Maustyp nicht springt aufgrund des bewegungstyps

        If FassadeDB.Z.Item(z).pkt(0).y = 0 Then
            tmpfix.U = True
            tmpfix.O = False
        End If
        If FassadeDB.Z.Item(z).pkt(3).y = FassadeDB.f.Pkt(3).y Then
            tmpfix.O = True
            tmpfix.U = False
        End If

        tmpF = temp1.Z.Item(z)

        'prüfen ob Zeile von unten oder oben geändert werden soll
        If tmpfix.U = True Then
            'Zeile von unten erweitern
            richtg.V = 1
            richtg.H = 0


            ' Rows are indexed bottom to top, so the row above z is z + 1.
            nbrF = temp1.Z.Item(z + 1)

            ' The combined height of the two rows stays constant; only the border between them
            ' moves.
            Dim GrOben As Double = tmpF.GroesseV + nbrF.GroesseV

            delta = GroesseV - tmpF.GroesseV

            ' überprüfen ob möglich

            If delta >= nbrF.GroesseV Then
                ' Merge ausführen, Zeilen lösen sich auf
                Me.verbindeZeileinDB(temp1, z, richtg)
                ' Leaves before the O branch so a merge is not followed by a second resize.
                Exit Sub
            Else
                'neue Größe zuweisen
                tmpF.GroesseV = GroesseV
                'neue Punkte berechnen
                nbrF.GroesseV = GrOben - GroesseV

                RefPkt = tmpF.Pkt(0)
                tmpF.Pkt = SetPoints(tmpF, RefPkt)

                RefPkt = nbrF.Pkt(0)
                RefPkt.y = RefPkt.y + delta
                nbrF.Pkt = SetPoints(nbrF, RefPkt)

                temp1.Z.Item(z) = tmpF
                temp1.Z.Item(z + 1) = nbrF
            End If

        End If

        If tmpfix.O = True Then
            richtg.V = -1
            richtg.H = 0


            ' With O fixed the row below, z - 1, gives up or takes the height.
            nbrF = temp1.Z.Item(z - 1)

            Dim GrOben As Double = tmpF.GroesseV + nbrF.GroesseV
            delta = GroesseV - tmpF.GroesseV

            ' überprüfen ob möglich

            If delta >= nbrF.GroesseV Then
                ' Merge ausführen, Zeilen lösen sich auf
                Me.verbindeZeileinDB(temp1, z, richtg)
                Exit Sub
            Else
                'neue Größe zuweisen
                tmpF.GroesseV = GroesseV

                'neue Punkte berechnen
                nbrF.GroesseV = GrOben - GroesseV

                ' This row's base moves down by delta. The neighbour keeps its base and only its
                ' size changes.
                RefPkt = tmpF.Pkt(0)
                RefPkt.y = RefPkt.y - delta
                tmpF.Pkt = SetPoints(tmpF, RefPkt)

                RefPkt = nbrF.Pkt(0)
                nbrF.Pkt = SetPoints(nbrF, RefPkt)

                temp1.Z.Item(z) = tmpF
                temp1.Z.Item(z - 1) = nbrF

            End If

        End If
    End Sub

        Public Sub aenderespaltenGroessehinDB(ByRef temp1 As Fassade, _
    ByVal s As Integer, ByVal Groesseh As Double, ByVal tmpfix As Fix)
        Dim delta As Double
        Dim cnt As Integer = 0
        Dim richtg As Richtung
        Dim nbrF As New Feld
        Dim tmpF As New Feld
        Dim RefPkt As Punkt = New Punkt
        Dim tmpPt(3) As Punkt
        Dim errorQ As Boolean = False


        ' Same rule for columns: x = 0 marks the leftmost column, which can only grow to the
        ' right, and the rightmost column can only grow to the left.
        If FassadeDB.S.Item(s).pkt(0).x = 0 Then
            tmpfix.L = True
            tmpfix.R = False
        End If

        If FassadeDB.S.Item(s).pkt(1).x = FassadeDB.f.Pkt(1).x Then
            tmpfix.R = True
            tmpfix.L = False
        End If

        tmpF = temp1.S.Item(s)

        'prüfen ob Spalte von links oder rechts geändert werden soll
        If tmpfix.L = True Then
            'Spalte von links vergrößern
            richtg.V = 0
            richtg.H = 1


            ' Columns are indexed left to right, so s + 1 is the right neighbour.
            nbrF = temp1.S.Item(s + 1)

            Dim GrOben As Double = tmpF.GroesseH + nbrF.GroesseH

            delta = Groesseh - tmpF.GroesseH

            ' überprüfen ob möglich

            If delta >= nbrF.GroesseH Then
                ' Merge ausführen, Spalten lösen sich auf
                Me.verbindeSpalteninDB(temp1, s, richtg)
                ' Leaves before the R branch so a merge is not followed by a second resize.
                Exit Sub
            Else
                'neue Größe zuweisen
                tmpF.GroesseH = Groesseh
                'neue Punkte berechnen
                nbrF.GroesseH = GrOben - Groesseh

                RefPkt = tmpF.Pkt(0)
                tmpF.Pkt = SetPoints(tmpF, RefPkt)

                RefPkt = nbrF.Pkt(0)
                RefPkt.x = RefPkt.x + delta
                nbrF.Pkt = SetPoints(nbrF, RefPkt)

                temp1.S.Item(s) = tmpF
                temp1.S.Item(s + 1) = nbrF
            End If

        End If

        If tmpfix.R = True Then
            'Spalte von Rechts  vergrößern

            richtg.H = -1
            richtg.V = 0


            nbrF = temp1.S.Item(s - 1)

            Dim GrOben As Double = tmpF.GroesseH + nbrF.GroesseH
            delta = Groesseh - tmpF.GroesseH

            ' überprüfen ob möglich

            If delta >= nbrF.GroesseH Then
                ' Merge ausführen, Spalten lösen sich auf
                Me.verbindeSpalteninDB(temp1, s, richtg)
                Exit Sub
            Else
                'neue Größe zuweisen
                tmpF.GroesseH = Groesseh

                'neue Punkte berechnen
                nbrF.GroesseH = GrOben - Groesseh

                ' This column's left edge moves left by delta, and the left neighbour keeps its
                ' origin with a reduced width.
                RefPkt = tmpF.Pkt(0)
                RefPkt.x = RefPkt.x - delta
                tmpF.Pkt = SetPoints(tmpF, RefPkt)

                RefPkt = nbrF.Pkt(0)
                nbrF.Pkt = SetPoints(nbrF, RefPkt)

                temp1.S.Item(s) = tmpF
                temp1.S.Item(s - 1) = nbrF

            End If

        End If

    End Sub

End Class
