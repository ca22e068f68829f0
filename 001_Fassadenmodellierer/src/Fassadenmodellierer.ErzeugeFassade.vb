Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form
    'Eigenschaften einer "Fassade"

    'Eigenschaften eine "Zeile"

    'Eigenschaften einer "Spalte"


    'Eigenschaften eines "Elements"


    'Stapel

    ''' <summary>
    ''' Pushes a state onto DBStack that is built piece by piece through kopiereFeld and
    ''' kopiereElement, rather than storing a reference to the live FassadeDB.
    ''' </summary>
    Public Sub speichereAktuellenStand(ByVal temp1 As Fassade)
        'deklaration der tempfassade
        Dim tempFassade As New Fassade
        tempFassade.f = kopiereFeld(temp1.f)

        Dim tempFeld As Feld

        'das Feld E
        Dim ztmp As Integer
        For ztmp = 0 To temp1.E.Count - 1
            tempFeld = New Feld
            tempFeld = kopiereFeld(temp1.E.Item(ztmp))
            tempFassade.E.Add((tempFeld))

        Next ztmp

        'das Feld Z 
        For ztmp = 0 To temp1.Z.Count - 1
            tempFeld = New Feld
            tempFeld = kopiereFeld(temp1.Z.Item(ztmp))
            tempFassade.Z.Add(tempFeld)

        Next ztmp

        'das Feld S
        For ztmp = 0 To temp1.S.Count - 1
            tempFeld = New Feld
            tempFeld = kopiereFeld(temp1.S.Item(ztmp))
            tempFassade.S.Add(tempFeld)

        Next ztmp

        'das Feld V holt nicht auf die Feldklassen zurück sondern auf die Elemente
        Dim tempElement As Element
        For ztmp = 0 To temp1.V.Count - 1
            tempElement = New Element
            tempElement = kopiereElement(temp1.V.Item(ztmp))
            tempFassade.V.Add(tempElement)

        Next ztmp

        'das Feld H
        For ztmp = 0 To temp1.H.Count - 1
            tempElement = New Element
            tempElement = kopiereElement(temp1.H.Item(ztmp))
            tempFassade.H.Add(tempElement)

        Next ztmp

        'jetzt steht tempFassade für den aktuelle Zustand
        DBStack.Add(tempFassade)

        'Rückgängigbutton freigeben
        If DBStack.Count > 1 Then
            ButtonRueckgaengig.Enabled = True
        Else
            ButtonRueckgaengig.Enabled = False
        End If

    End Sub

    'erzeugt die ganze Fassade aus den Eingabedaten
#Region "erzeugeFassade"
    ''' <summary>
    ''' Rebuilds the facade from the panels and radio buttons: first the outline, then the rows, the
    ''' columns, the fields, and finally the row and column indices.
    ''' </summary>
    Public Sub erzeugeFassade()

        Dim tempFeld As New Feld
        Dim temppunkt As New Punkt
        'die nächsten 3 für Zeile, Spalte und Feld deklarieren, Ziel eine referenzfassade zu haben
        Dim tempZeilenFeld As New Feld
        Dim tempSpaltenFeld As New Feld
        Dim tempRefFeld As New Feld

        Dim tempWertPunkt(3) As Punkt
        Dim tempELpunkt As Punkt
        Dim tempURpunkt As Punkt
        Dim tempOObpunkt As Punkt

        Dim merkeTeilungHgeaendert As Boolean
        Dim merkeTeilungVgeaendert As Boolean

        'die bisherige Fassade leeren
        FassadeDB.f = Nothing
        FassadeDB.Z.Clear()
        FassadeDB.S.Clear()
        FassadeDB.E.Clear()

        temppunkt.x = 0
        temppunkt.y = 0

        ' The change flags are saved here and written back at the end, so nothing the calls in
        ' between do to them outlasts this rebuild.
        merkeTeilungHgeaendert = TeilungHgeaendert
        merkeTeilungVgeaendert = TeilungVgeaendert

        'die aktuelleWerte an die Fassade übergeben
        tempFeld = lesePanelFassade()

        'die nächsten beiden Daten aus dem Button holen und in die Fassadenbeschreibung eintragen
        'die Temporären aktuellenfeldwerte mit den Ergänzungen ergänzen

        'ergänzt um die Trennstreifen
        If Me.RadioButtonHTeilungA.Checked = True Or Me.RadioButtonHTeilungE.Checked = True Then
            ' Start or end mode adds one strip field and middle mode adds two. AE adds none.
            tempFeld.TeilungH += 1
        End If

        If Me.RadioButtonHTeilungM.Checked = True Then
            tempFeld.TeilungH += 2
        End If

        If Me.RadioButtonVTeilungA.Checked = True Or Me.RadioButtonVTeilungE.Checked = True Then
            tempFeld.TeilungV += 1
        End If

        If Me.RadioButtonVTeilungM.Checked = True Then
            tempFeld.TeilungV += 2
        End If

        Dim teilgrh As Double
        Dim teilgrv As Double

        'Aktualisieren der Teilungen bei restelöschung
        'damit bei erzeugen der  Felder mit breiten gearbeitet werden kann die für die Reste nicht mehr gelten !!!
        If Me.RadioButtonHTeilungM.Checked = True Then
            'die Daten der Reste müssen doppelt beriksichtigt werden Beispiel: 5 Felder 4 Trennstreifen
            'bei Änderung der Teilungen muss nun umgekehrt gerechnet werden 
            teilgrh = (Me.FGroesseH - 2 * FTlgGroesseRestH) / Me.FTeilungH
            ' Middle mode has a strip at both edges, so two strip widths are taken off before
            ' dividing. Writing FGroesseH back makes the total exactly FTeilungH fields plus two
            ' strips, e.g. 5200 - 2*100 = 5000, / 5 = 1000 per field, 5*1000 + 200 = 5200. A zero
            ' FTeilungH gives Infinity or NaN in Double division, not an exception.
            Me.FGroesseH = teilgrh * Me.FTeilungH + 2 * FTlgGroesseRestH
        Else
            'die Daten der Reste müssen einfach beriksichtigt werden Beispiel: 5 Felder 4 Trennstreifen
            'bei Änderung der Teilungen muss nun umgekehrt gerechnet werden 
            teilgrh = (Me.FGroesseH - Me.FTlgGroesseRestH) / Me.FTeilungH
            ' Every other choice, AE included, takes off one strip width, e.g. (5100 - 100) / 5 =
            ' 1000.
            Me.FGroesseH = teilgrh * Me.FTeilungH + Me.FTlgGroesseRestH
        End If

        If Me.RadioButtonVTeilungM.Checked = True Then
            'die Daten der Reste müssen doppelt beriksichtigt werden Beispiel: 5 Felder 4 Trennstreifen
            'bei Änderung der Teilungen muss nun umgekehrt gerechnet werden 
            teilgrv = (Me.FGroesseV - 2 * FTlgGroesseRestV) / Me.FTeilungV
            Me.FGroesseV = teilgrv * Me.FTeilungV + 2 * FTlgGroesseRestV
        Else
            'die Daten der Reste müssen einfach beriksichtigt werden Beispiel: 5 Felder 4 Trennstreifen
            'bei Änderung der Teilungen muss nun umgekehrt gerechnet werden 
            teilgrv = (Me.FGroesseV - FTlgGroesseRestV) / Me.FTeilungV

            Me.FGroesseV = teilgrv * Me.FTeilungV + FTlgGroesseRestV
        End If

        ' The outline is placed at the origin (0, 0).
        tempWertPunkt = SetPoints(tempFeld, temppunkt)

        tempFeld.Pkt = tempWertPunkt


        schreibFassadetoDB(FassadeDB, tempFeld)


        'die Daten aus der Teilung ins Array Z übertragen
        'erst die zeilen und dann die Spalten

        'Die  Werte jetzt erst ermitteln da wert für die Schleife gebraucht wird

        ZTeilungH = FassadeDB.f.TeilungH
        STeilungV = FassadeDB.f.TeilungV

        Me.ZGroesseV = teilgrv
        Me.SGroesseV = FassadeDB.f.GroesseV
        Me.ZGroesseH = FassadeDB.f.GroesseH
        Me.SGroesseH = teilgrh

        'Zeilenfelder

        'zunächst die Zeilen aus der Teilung
        'die Fassade teilt senkrecht ein in Zeilen

        temppunkt.x = 0
        temppunkt.y = 0

        For i As Integer = 0 To FassadeDB.f.TeilungV - 1
            temppunkt.y = 0
            If i > 0 Then
                ' Each row starts at the bottom edge of the row before it. Row 0 starts at y = 0.
                temppunkt.y = FassadeDB.Z.Item(i - 1).pkt(3).y
            End If
            tempZeilenFeld = lesePanelZeile()

            'falls "ÄndernModus" oder auch nur oberster Feld mit Rest Höhe neu belegt werden 
            'WICHTIG falls  Rest gelöscht ist bei Breite/Höhe sind deren Werte verdoppelt zu berücksichtigen

            'WICHTIG- muss jemals  nochmal ganzzahlig geteilt werde muss das beachtet und umgesetzt werden
            'WICHTIG damit der Trennstreifen an gewünschter Position auch immer 1 mm beträgt muss das im
            'Formular abgefangen sein dass unter 1 Komma geht, andererseits haben dicke Fenster u. ä. 10 oder 11

            If Me.RadioButtonVTeilungAE.Checked = True Then
                tempZeilenFeld.GroesseV = teilgrv
            End If

            'falls "EinfügenModus" oder auch nur erster Feld mit Rest Höhe neu belegt werden 
            If Me.RadioButtonVTeilungE.Checked = True And i = 0 Then
                tempZeilenFeld.GroesseV = Me.FTlgGroesseRestV
            End If

            'falls "AnfügenFeld" oder auch nur unterster Feld mit Rest Höhe neu belegt werden 
            If Me.RadioButtonVTeilungA.Checked = True And i = FassadeDB.f.TeilungV - 1 Then
                tempZeilenFeld.GroesseV = Me.FTlgGroesseRestV
            End If

            'falls "MitteFeld mit  Rest Höhe neu belegt  unten erster und und oben  letzter" 
            If Me.RadioButtonVTeilungM.Checked = True And i = 0 Then

                tempZeilenFeld.GroesseV = Me.FTlgGroesseRestV
            End If

            'falls unterster & oberster Feld mit Rest Höhe neu belegt werden 
            If Me.RadioButtonVTeilungM.Checked = True And i = FassadeDB.f.TeilungV - 1 Then
                tempZeilenFeld.GroesseV = Me.FTlgGroesseRestV
            End If
            tempZeilenFeld.GroesseH = Me.FGroesseH

            tempZeilenFeld.PositionV = i

            'wahrscheinlich unnötig !!!
            tempZeilenFeld.TeilungV = 1


            tempWertPunkt = SetPoints(tempZeilenFeld, temppunkt)
            tempZeilenFeld.Pkt = tempWertPunkt

            ' The first row takes its top corners and the last row its bottom corners from the
            ' facade itself, so the rows end exactly on the outline. With a single row both apply.
            If i = 0 Then
                tempZeilenFeld.Pkt(0) = FassadeDB.f.Pkt(0)
                tempZeilenFeld.Pkt(1) = FassadeDB.f.Pkt(1)
            End If
            If i = FassadeDB.f.TeilungV - 1 Then
                tempZeilenFeld.Pkt(2) = FassadeDB.f.Pkt(2)
                tempZeilenFeld.Pkt(3) = FassadeDB.f.Pkt(3)
            End If

            ' Middle rows take their top corners from the bottom corners of the row above, so
            ' neighbouring rows share exactly the same edge and no rounding gap opens. Pkt(3) lies
            ' below Pkt(0) and Pkt(2) below Pkt(1).
            If (i > 0 And i < FassadeDB.f.TeilungV - 1) Then
                tempZeilenFeld.Pkt(0) = FassadeDB.Z.Item(i - 1).Pkt(3)
                tempZeilenFeld.Pkt(1) = FassadeDB.Z.Item(i - 1).Pkt(2)
            End If

            schreibZeiletoDB(FassadeDB, i, tempZeilenFeld)
        Next i

        temppunkt.x = 0
        temppunkt.y = 0

        'die nächste Schleife aufbauen mit S_ spalten

        For i As Integer = 0 To FassadeDB.f.TeilungH - 1
            temppunkt.x = 0
            If i > 0 Then

                ' Columns are laid side by side from the right edge of the previous column. Unlike
                ' rows, their corners are not snapped to the facade outline.
                temppunkt.x = FassadeDB.S.Item(i - 1).pkt(1).x
            End If

            tempSpaltenFeld = lesePanelSpalte()

            'falls "ÄndernModus" oder auch nur  Feld mit Rest neu belegt werden 
            If Me.RadioButtonHTeilungAE.Checked = True Then
                tempSpaltenFeld.GroesseH = teilgrh
            End If

            'falls "EinfügenModus" oder auch nur erster Feld mit Rest Höhe neu belegt werden 
            If Me.RadioButtonHTeilungE.Checked = True And i = 0 Then
                tempSpaltenFeld.GroesseH = Me.FTlgGroesseRestH
            End If

            'falls "AnfügenFeld" oder auch nur unterster Feld mit Rest Höhe neu belegt werden 
            If Me.RadioButtonHTeilungA.Checked = True And i = FassadeDB.f.TeilungH - 1 Then
                tempSpaltenFeld.GroesseH = Me.FTlgGroesseRestH
            End If

            'falls MitteFeld mit Rest Höhe neu belegt  links erster und und rechts letzter" 
            If Me.RadioButtonHTeilungM.Checked = True And i = 0 Then

                tempSpaltenFeld.GroesseH = Me.FTlgGroesseRestH
            End If

            'falls linkster & rechtster Feld mit  Rest belegt werden 
            If Me.RadioButtonHTeilungM.Checked = True And i = FassadeDB.f.TeilungH - 1 Then
                tempSpaltenFeld.GroesseH = Me.FTlgGroesseRestH
            End If

            'GroesseH schon gesetzt!!!!!

            tempSpaltenFeld.GroesseV = FGroesseV

            tempSpaltenFeld.PositionH = i

            'wahrscheinlich unnötig !!!
            tempSpaltenFeld.TeilungH = 1

            'erzeugt die Punkte des Feldes und setzt sie für das Feld  in dessen Pkt
            tempWertPunkt = SetPoints(tempSpaltenFeld, temppunkt)

            tempSpaltenFeld.Pkt = tempWertPunkt

            schreibSpaltetoDB(FassadeDB, i, tempSpaltenFeld)
        Next i

        temppunkt.x = 0
        temppunkt.y = 0

        'Feldstruktur wird in die DB geschrieben

        'erst die feldstruktur festlegen

        For i As Integer = 0 To FassadeDB.f.TeilungV - 1

            ' The column count comes from each row, but S.Item(j) is indexed with it, so a row's
            ' TeilungH must not exceed S.Count.
            For j As Integer = 0 To FassadeDB.Z.Item(i).TeilungH - 1

                'diesem Feld gehört feldeigenschaft (Rahmen) als Typ zugewiesen
                tempRefFeld = New Feld
                tempRefFeld = lesePanelFeld()
                'muss jetzt die Elemente der Nachbarfelder tragen
                tempRefFeld.ElementL = -1
                tempRefFeld.ElementR = -1
                tempRefFeld.ElementO = -1
                tempRefFeld.ElementU = -1
                tempRefFeld.PositionV = i
                tempRefFeld.PositionH = j
                ' A field takes x from its column and y from its row. Its size then follows from
                ' its corners, e.g. columns 0..1000 and rows 0..800 give 1000 by 800.
                tempRefFeld.Pkt(0).x = FassadeDB.S.Item(j).pkt(0).x
                tempRefFeld.Pkt(0).y = FassadeDB.Z.Item(i).pkt(0).y

                tempRefFeld.Pkt(1).x = FassadeDB.S.Item(j).pkt(1).x
                tempRefFeld.Pkt(1).y = FassadeDB.Z.Item(i).pkt(1).y

                tempRefFeld.Pkt(2).x = FassadeDB.S.Item(j).pkt(2).x
                tempRefFeld.Pkt(2).y = FassadeDB.Z.Item(i).pkt(2).y

                tempRefFeld.Pkt(3).x = FassadeDB.S.Item(j).pkt(3).x
                tempRefFeld.Pkt(3).y = FassadeDB.Z.Item(i).pkt(3).y
                tempRefFeld.GroesseH = tempRefFeld.Pkt(1).x - tempRefFeld.Pkt(0).x
                tempRefFeld.GroesseV = tempRefFeld.Pkt(3).y - tempRefFeld.Pkt(0).y

                schreibFeldtoDB(FassadeDB, i, j, tempRefFeld)

            Next j
        Next i

        ' erst alle Zeilenindex neu berechnen und schreiben

        Dim temparray As ArrayList
        ' The row indices and then the column indices are computed only after every field has been
        ' written, because they are read back from the fields in FassadeDB.
        For i As Integer = 0 To FassadeDB.Z.Count - 1
            temparray = holeZeilenIndex(FassadeDB, i)
            schreibeZeilenIndex(FassadeDB, i, temparray)

        Next i

        'dann alle Spaltenindex neu berechnen urnd schreiben

        Dim z As ArrayList
        For j As Integer = 0 To FassadeDB.S.Count - 1
            z = holespaltenIndex(FassadeDB, j)
            schreibeSpaltenIndex(FassadeDB, j, z)

        Next j


        TeilungHgeaendert = merkeTeilungHgeaendert
        TeilungVgeaendert = merkeTeilungVgeaendert
        regen = True
    End Sub
#End Region

    ''' <summary>
    ''' Applies pending size and type changes to the existing facade in place instead of rebuilding
    ''' it.
    ''' </summary>
    Public Sub aendereFassade()


        If GroesseHgeaendert = True Or GroesseVgeaendert = True Then
            'neu einlesen der Größe kann nur im Feld DB f geschehen

            Dim tempFeld As Feld

            Dim tempElement As Element
            Dim GroesseV As Double
            Dim GroesseH As Double


            'aus der neuen und der bisherigen Fassadengröße die Skalierungsfaktoren ermitteln

            If Me.FGroesseH > 0 And Me.FGroesseV > 0 Then
                GroesseH = Me.FGroesseH / FassadeDB.f.GroesseH
                GroesseV = Me.FGroesseV / FassadeDB.f.GroesseV
            Else

                ' A size of zero or less drops both change flags and leaves the facade untouched.
                GroesseHgeaendert = False
                GroesseVgeaendert = False

                Exit Sub

            End If

            'die Getrennt eingegebenen Daten f und e erhalten die neuen Werte 

            FassadeDB.f.GroesseH = FassadeDB.f.GroesseH * GroesseH
            FassadeDB.f.GroesseV = FassadeDB.f.GroesseV * GroesseV

            Dim z As Integer
            For z = 0 To 3
                FassadeDB.f.Pkt(z).x = FassadeDB.f.Pkt(z).x * GroesseH
                FassadeDB.f.Pkt(z).y = FassadeDB.f.Pkt(z).y * GroesseV
            Next z


            'die Daten erhalten die neuen Werte

            For i As Integer = 0 To FassadeDB.Z.Count - 1
                tempFeld = New Feld
                tempFeld = FassadeDB.Z.Item(i)
                tempFeld.GroesseH = tempFeld.GroesseH * GroesseH
                tempFeld.GroesseV = tempFeld.GroesseV * GroesseV


                For l As Integer = 0 To 3
                    tempFeld.Pkt(l).x = tempFeld.Pkt(l).x * GroesseH
                    tempFeld.Pkt(l).y = tempFeld.Pkt(l).y * GroesseV

                Next l

                ' Each entry is written back after scaling, so the result is stored whether or not
                ' Item returned a copy.
                FassadeDB.Z.Item(i) = tempFeld
            Next i


            For i As Integer = 0 To FassadeDB.S.Count - 1
                tempFeld = New Feld
                tempFeld = FassadeDB.S.Item(i)
                tempFeld.GroesseH = tempFeld.GroesseH * GroesseH
                tempFeld.GroesseV = tempFeld.GroesseV * GroesseV


                For l As Integer = 0 To 3
                    tempFeld.Pkt(l).x = tempFeld.Pkt(l).x * GroesseH
                    tempFeld.Pkt(l).y = tempFeld.Pkt(l).y * GroesseV

                Next l

                FassadeDB.S.Item(i) = tempFeld
            Next i


            For i As Integer = 0 To FassadeDB.E.Count - 1
                tempFeld = New Feld
                tempFeld = FassadeDB.E.Item(i)
                tempFeld.GroesseH = tempFeld.GroesseH * GroesseH
                tempFeld.GroesseV = tempFeld.GroesseV * GroesseV


                For l As Integer = 0 To 3
                    tempFeld.Pkt(l).x = tempFeld.Pkt(l).x * GroesseH
                    tempFeld.Pkt(l).y = tempFeld.Pkt(l).y * GroesseV

                Next l

                FassadeDB.E.Item(i) = tempFeld
            Next i

            For i As Integer = 0 To FassadeDB.V.Count - 1
                tempElement = New Element

                tempElement = FassadeDB.V.Item(i)
                ' The length of a vertical element scales only by the height factor; its points
                ' move with both factors, so it stays on the field edges.
                tempElement.Laenge = tempElement.Laenge * GroesseV


                'Element ist mit den 2 Eckpunkten gespeichert

                For l As Integer = 0 To 1
                    tempElement.Pkt(l).x = tempElement.Pkt(l).x * GroesseH
                    tempElement.Pkt(l).y = tempElement.Pkt(l).y * GroesseV

                Next l

                FassadeDB.V.Item(i) = tempElement
            Next i


            'die Elementebreite der Horizontalen Elemente ändert sich mit der Fassadenbreite 

            For i As Integer = 0 To FassadeDB.H.Count - 1
                tempElement = New Element

                tempElement = FassadeDB.H.Item(i)
                ' The length of a horizontal element scales only by the width factor.
                tempElement.Laenge = tempElement.Laenge * GroesseH


                For l As Integer = 0 To 1
                    tempElement.Pkt(l).x = tempElement.Pkt(l).x * GroesseH
                    tempElement.Pkt(l).y = tempElement.Pkt(l).y * GroesseV

                Next l

                FassadeDB.H.Item(i) = tempElement
            Next i
            regen = True
        End If

        If (ETypgeaendert = True) Then

            'Felder

            'erst neue Elementtypen erzeugen

            For i As Integer = 0 To FassadeDB.E.Count - 1
                aendereETyp(i, ETyp)
            Next i


            For i As Integer = 0 To FassadeDB.Z.Count - 1
                FassadeDB.Z.Item(i).ElementTyp = ETyp
            Next i


            For i As Integer = 0 To FassadeDB.S.Count - 1
                FassadeDB.S.Item(i).ElementTyp = ETyp

            Next i


            FassadeDB.f.ElementTyp = ETyp

            regen = True

        End If


        ' A facade type change does nothing here except request a redraw.
        If FTypgeaendert = True Then
            regen = True
        End If

    End Sub

End Class
