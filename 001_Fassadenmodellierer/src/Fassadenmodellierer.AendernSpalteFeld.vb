' Applies the values entered in the form's column and field panels to the facade data in
' FassadeDB. aendernSpaltemitListen works on one column read from the panel. It retypes the
' selected elements, spreads a width change over the column's member fields through Positivliste
' and Negativliste, and splits the column vertically again. aendereFeldmitListen works on the
' first selected element and handles width, height, type, splits, joins and edge settings in that
' order. Both read the form's ...geaendert flags, set regen when something changed, and most steps
' that find nothing to change reset their own flag.
Option Strict Off
Option Explicit On
Partial Public Class Fassadenmodellierer
	Inherits System.Windows.Forms.Form

    ' Group-Variablen

    ' Feld-Variablen

    'Unterprogramme zur fenstergesteuerten Element - Modification
    'ab Version 1.0.2603.66XXX


    Sub aendernSpaltemitListen()
        'Ändern der Einstellungen vom Gruppelement
        Dim Groesseh_unteres_element, neue_Groesseh As Double
        Dim element As Integer
        Dim Pkt1 As Punkt
        Pkt1 = New Punkt
        Dim Position As Richtung
        Dim FeldPosH As Integer
        Dim FeldPosV As Integer
        Dim i As Integer
        Dim sFeld As New Feld
        Pkt1.x = 0
        Pkt1.y = 0
        ' The column index from the panel is clamped to the last entry of FassadeDB.S, so the Item
        ' calls below stay in range; e.g. with 4 columns a PositionH of 6 becomes 3.
        sFeld = lesePanelSpalte()
        FeldPosH = sFeld.PositionH
        If FeldPosH > (FassadeDB.S.Count - 1) Then sFeld.PositionH = FassadeDB.S.Count - 1 : FeldPosH = sFeld.PositionH
        Dim SFix As Fix
        '        'Ändern der  Feldeinstellungen
        If ETypgeaendert Then
            ' Every selected element gets the new type, and the column's own elementtyp is set to
            ' the same value on each pass.
            For i = 0 To drwAktElements.Count - 1
                element = drwAktElements.Item(i)
                aendereETyp(element, ETyp)
                FassadeDB.S.Item(FeldPosH).elementtyp = ETyp
            Next
        End If

        '            'ändern der restlichen Elemente bei Größenänderung
        If GroesseHgeaendert Then
            '                    'Nur wenn mindestens ein Element größer ist als die eingegebene Breite.
            '                    'Sonst wird die Breite dieses Elements bei Größenänderung von Feldern auf 0 gesetzt.
            If Not (SGroesseH = FassadeDB.S.Item(FeldPosH).Groesseh) And (SGroesseH > 0) Then
                ' Difference between the entered and the current column width. For example, 120
                ' entered on a column 100 wide gives +20, which the fields in Positivliste gain
                ' and the fields in Negativliste lose.
                Groesseh_unteres_element = SGroesseH - FassadeDB.S.Item(FeldPosH).Groesseh
                SFix = Me.SFix

                ' Both lists are refilled below by addFeldzuListen, so entries from an earlier
                ' call must be removed first.
                Positivliste.Clear()
                Negativliste.Clear()
                ' A column starting at x = 0 is held on its left edge, and one ending at the
                ' facade's right x is held on its right. When the column spans the whole width,
                ' the second test wins.
                If FassadeDB.S.Item(FeldPosH).pkt(0).x = 0 Then
                    SFix.L = True
                    SFix.R = False
                End If
                If FassadeDB.S.Item(FeldPosH).pkt(1).x = FassadeDB.f.Pkt(1).x Then
                    SFix.R = True
                    SFix.L = False
                End If

                ' The held side sets the direction passed to addFeldzuListen: H = 1 from a held
                ' left edge, H = -1 from a held right edge.
                If SFix.L Then Position.V = 0 : Position.H = 1
                If SFix.R Then Position.V = 0 : Position.H = -1
                ' Each member field of the column is sorted into Positivliste or Negativliste by
                ' addFeldzuListen relative to Position.
                For element = 0 To (FassadeDB.S.Item(FeldPosH).member.count - 1)
                    addFeldzuListen(FassadeDB, FassadeDB.S.Item(FeldPosH).member(element), Position)
                Next

                '                        'wegen Rundungsfehlern wird hier eine Anpassung vorgenommen
                '                        'um Überdeckungen der grafischen Darstellung zu vermeiden.
                If Groesseh_unteres_element < 0 Then
                    ' Shrinking is limited by the fields in Positivliste. The delta is cut to each
                    ' width it exceeds, so it ends no larger than the narrowest one; e.g. -50
                    ' against widths 80 and 30 becomes -30, and no width goes below zero.
                    For element = 0 To Positivliste.Count - 1
                        'arbeitet nur für abzuziehende Breiten, die größer 0 sind
                        If Math.Abs(Groesseh_unteres_element) > FassadeDB.E.Item(Positivliste.Item(element)).groesseh Then
                            Groesseh_unteres_element = -FassadeDB.E.Item(Positivliste.Item(element)).groesseh
                        End If
                    Next
                End If

                If Groesseh_unteres_element > 0 Then

                    ' Growing is limited in the same way by the fields in Negativliste, because
                    ' these fields lose the delta.
                    For element = 0 To Negativliste.Count - 1
                        'arbeitet nur für abzuziehende Breiten, die größer 0 sind
                        If Math.Abs(Groesseh_unteres_element) > FassadeDB.E.Item(Negativliste.Item(element)).groesseh Then
                            Groesseh_unteres_element = FassadeDB.E.Item(Negativliste.Item(element)).groesseh
                        End If
                    Next
                End If

                '                        'Setzen der neuen Breiten der positiven Felder
                For element = 0 To Positivliste.Count - 1
                    neue_Groesseh = FassadeDB.E.Item(Positivliste.Item(element)).groesseh + Groesseh_unteres_element
                    setzeFeldGroesseHinDB(FassadeDB, Positivliste.Item(element), neue_Groesseh, SFix)
                Next element

                ' The fields in Negativliste get the opposite delta, together with the fix
                ' returned by negiereFix.
                SFix = negiereFix(SFix)
                Groesseh_unteres_element = -Groesseh_unteres_element

                '                        'Setzen der neuen Breiten der anderen Felder
                For element = 0 To Negativliste.Count - 1
                    neue_Groesseh = FassadeDB.E.Item(Negativliste.Item(element)).groesseh + Groesseh_unteres_element
                    setzeFeldGroesseHinDB(FassadeDB, Negativliste.Item(element), neue_Groesseh, SFix)
                Next element

                regen = True
                ' A width change clears TeilungVgeaendert, so the vertical split step below is
                ' skipped in the same call.
                TeilungVgeaendert = False
            Else
                GroesseHgeaendert = False
            End If
        End If

        '            'Ändern der Elementeunterteilungen vertikal
        If TeilungVgeaendert Then
            ' The split is only allowed when no member field has -2 as its left or right neighbour
            ' value; the first such field ends the search.
            Dim Machbar As Boolean
            ' Groesseh is an Integer index into FassadeDB.E here, taken from the column's member
            ' list.
            Dim Groesseh As Integer
            Machbar = True
            For element = 0 To (FassadeDB.S.Item(FeldPosH).member.count - 1)
                Groesseh = FassadeDB.S.Item(FeldPosH).member(element)
                If FassadeDB.E.Item(Groesseh).elementl = -2 Then
                    Machbar = False
                    Exit For
                End If
                If FassadeDB.E.Item(Groesseh).elementr = -2 Then
                    Machbar = False
                    Exit For
                End If
            Next


            If Not (STeilungV = FassadeDB.S.Item(FeldPosH).teilungv) And (Machbar = True) Then
                ' Before the new split, the first member takes the column's four corners and both
                ' sizes. The other members are collapsed onto the column's pkt(3) to pkt(2) edge
                ' with zero sizes.
                For element = 0 To (FassadeDB.S.Item(FeldPosH).member.count - 1)
                    Groesseh = FassadeDB.S.Item(FeldPosH).member(element)
                    If element = 0 Then
                        FassadeDB.E.Item(Groesseh).pkt(0) = FassadeDB.S.Item(FeldPosH).pkt(0)
                        FassadeDB.E.Item(Groesseh).pkt(1) = FassadeDB.S.Item(FeldPosH).pkt(1)
                        FassadeDB.E.Item(Groesseh).pkt(2) = FassadeDB.S.Item(FeldPosH).pkt(2)
                        FassadeDB.E.Item(Groesseh).pkt(3) = FassadeDB.S.Item(FeldPosH).pkt(3)
                        FassadeDB.E.Item(Groesseh).groesseH = FassadeDB.S.Item(FeldPosH).groesseH
                        FassadeDB.E.Item(Groesseh).groessev = FassadeDB.S.Item(FeldPosH).groessev
                    Else
                        FassadeDB.E.Item(Groesseh).pkt(0) = FassadeDB.S.Item(FeldPosH).pkt(3)
                        FassadeDB.E.Item(Groesseh).pkt(1) = FassadeDB.S.Item(FeldPosH).pkt(2)
                        FassadeDB.E.Item(Groesseh).pkt(2) = FassadeDB.S.Item(FeldPosH).pkt(2)
                        FassadeDB.E.Item(Groesseh).pkt(3) = FassadeDB.S.Item(FeldPosH).pkt(3)
                        FassadeDB.E.Item(Groesseh).groesseH = 0
                        FassadeDB.E.Item(Groesseh).groessev = 0
                    End If
                Next

                ' teileFeldV then splits only the first member into STeilungV parts, and the
                ' column records the new count.
                Groesseh = FassadeDB.S.Item(FeldPosH).member(0)
                ' Bearbeiten der Element-Datenbank des Panel
                teileFeldV(FassadeDB, Groesseh, STeilungV)
                FassadeDB.S.Item(FeldPosH).teilungv = STeilungV
                regen = True
            Else
                TeilungVgeaendert = False
            End If

        End If


    End Sub


    ''' <summary>
    ''' Applies the field panel to the first element in drwAktElements only. Size changes are passed
    ''' as differences from the current values, together with the form's EFix.
    ''' </summary>
    Sub aendereFeldmitListen()
        'Ändern der Einstellungen vom Feldelement
        Dim Groesseh, groessev As Double
        Dim element As Integer
        Dim Verbunden As Boolean
        Dim Pkt1 As Punkt
        Dim PunkteListe(3) As Punkt
        Dim Position As Richtung
        Pkt1 = New Punkt
        Dim sFeld, Nachbarfeld As New Feld
        Dim EFix As Fix
        Dim pruefen As Boolean
        '        'Ändern der Feldeinstellunge
        'ab Version 1.0.2603.6651
        element = drwAktElements.Item(0)
        If GroesseHgeaendert Then
            If Not (EGroesseH = FassadeDB.E.Item(element).GroesseH) And (EGroesseH > 0) Then
                EFix = Me.EFix
                ' For example, 90 entered for a field 100 wide passes -10 to aendereFeldGroesseH;
                ' a height change below works the same way.
                Groesseh = EGroesseH - FassadeDB.E.Item(element).GroesseH

                aendereFeldGroesseH(FassadeDB, element, Groesseh, EFix)
                regen = True
            Else
                GroesseHgeaendert = False
            End If
        End If


        If GroesseVgeaendert Then
            If Not (EGroesseV = FassadeDB.E.Item(element).GroesseV) And (EGroesseV > 0) Then
                EFix = Me.EFix
                groessev = EGroesseV - FassadeDB.E.Item(element).GroesseV
                aendereFeldGroesseV(FassadeDB, element, groessev, EFix)
                regen = True
            Else
                GroesseVgeaendert = False
            End If
        End If

        If ETypgeaendert Then
            ' The type is changed only when it differs; otherwise the flag is cleared.
            If Not ETyp = FassadeDB.E.Item(element).ElementTyp Then
                aendereETyp(element, ETyp)
            Else
                ETypgeaendert = False
            End If
        End If


        If TeilungVgeaendert Then
            ' pruefen is always True, so only the split count decides. A count of 1 or less means
            ' no split and clears the flag.
            pruefen = True
            If (ETeilungV > 1 And pruefen) Then
                teileFeldV(FassadeDB, element, ETeilungV)
                ' After the split, the spinner goes back to 1 and Verbindunggeaendert is cleared,
                ' so no join runs in this call.
                NumericUpDownETeilungV.Value = 1
                Verbindunggeaendert = False
                regen = True
            Else
                TeilungVgeaendert = False
            End If
        End If

        If TeilungHgeaendert Then
            pruefen = True
            If (EteilungH > 1 And pruefen) Then
                teileFeldH(FassadeDB, element, EteilungH)
                NumericUpDownETeilungH.Value = 1
                Verbindunggeaendert = False
                regen = True
            Else
                TeilungHgeaendert = False
            End If
        End If

        ' Each chosen direction calls verbindeFelderinDB for the neighbour on that side: H1 with H
        ' = 1, H2 with H = -1, V1 with V = 1, V2 with V = -1. regen is set only if Verbunden is
        ' True after these calls.
        If Verbindunggeaendert Then
            Verbunden = False
            pruefen = True
            If pruefen Then
                If EVerbH1 Then
                    Position.H = 1 : Position.V = 0
                    verbindeFelderinDB(FassadeDB, element, Position, Verbunden)

                End If
                If EVerbH2 Then
                    Position.H = -1 : Position.V = 0
                    verbindeFelderinDB(FassadeDB, element, Position, Verbunden)
                End If
                If EVerbV1 Then
                    Position.H = 0 : Position.V = 1

                    verbindeFelderinDB(FassadeDB, element, Position, Verbunden)

                End If
                If EVerbV2 Then
                    Position.H = 0 : Position.V = -1

                    verbindeFelderinDB(FassadeDB, element, Position, Verbunden)

                End If
            End If
            If Verbunden Then
                regen = True
            Else
                Verbindunggeaendert = False

            End If
            ' The four direction choices are cleared on the form and in the fields whether or not
            ' a join happened, so each join request is used once.
            RadioButtonEVerbH1.Checked = False
            EVerbH1 = False
            RadioButtonEVerbH2.Checked = False
            EVerbH2 = False
            RadioButtonEVerbV1.Checked = False
            EVerbV1 = False
            RadioButtonEVerbV2.Checked = False
            EVerbV2 = False
        End If


        If ERandgeaendert Then

            ' The flag is cleared first and set again only when an aendereFeldRand call reports
            ' Verbunden.
            ERandgeaendert = False
            ' A side is changed only when its value toggles: to -2 from any value above -2, or
            ' back to -1 from -2. The left side uses H = -1.
            If (E_L = -2 And FassadeDB.E.Item(element).elementl > -2) Or (E_L = -1 And FassadeDB.E.Item(element).elementl = -2) Then

                Position.H = -1 : Position.V = 0

                aendereFeldRand(FassadeDB, element, Position, E_L, Verbunden)
                If Verbunden Then
                    ' Verbunden is reset after each side, so the result for the next side is read
                    ' on its own.
                    Verbunden = False
                    ERandgeaendert = True
                    regen = True
                End If
            End If

            ' The right, bottom and top sides follow the same rule with H = 1, V = -1 and V = 1 in
            ' turn.
            If (E_R = -2 And FassadeDB.E.Item(element).elementr > -2) Or (E_R = -1 And FassadeDB.E.Item(element).elementr = -2) Then

                Position.H = 1 : Position.V = 0

                aendereFeldRand(FassadeDB, element, Position, E_R, Verbunden)
                If Verbunden Then
                    Verbunden = False
                    ERandgeaendert = True
                    regen = True
                End If
            End If

            If (E_U = -2 And FassadeDB.E.Item(element).elementu > -2) Or (E_U = -1 And FassadeDB.E.Item(element).elementu = -2) Then

                Position.H = 0 : Position.V = -1

                aendereFeldRand(FassadeDB, element, Position, E_U, Verbunden)
                If Verbunden Then
                    Verbunden = False
                    ERandgeaendert = True
                    regen = True
                End If
            End If


            If (E_O = -2 And FassadeDB.E.Item(element).elemento > -2) Or (E_O = -1 And FassadeDB.E.Item(element).elemento = -2) Then

                Position.H = 0 : Position.V = 1

                aendereFeldRand(FassadeDB, element, Position, E_O, Verbunden)
                If Verbunden Then
                    Verbunden = False
                    ERandgeaendert = True
                    regen = True
                End If
            End If

        End If

    End Sub

End Class
