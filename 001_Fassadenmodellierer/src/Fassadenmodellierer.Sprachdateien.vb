' Provides the form's language-file helpers: it checks that the resource file for a three-letter
' language code exists, looks up a numeric locale value for a language code in a text file of
' '@'-separated lines, and writes a German resource file of interface texts. For the lookup,
' GetLCIDValueFromLanguage opens the file and passes the reader to GetLICD_from_stream, which
' tests each line with GetLanguage_from_String and reads the value from the first match with
' GetLICDValue_from_String. The methods share the partial class's fields ETCFolder,
' strMsgReadResXFile and the RESX path fields. Option Strict Off allows the untyped, late-bound
' local in GetLanguage_from_String.
Option Strict Off
Option Explicit On 
Imports System.IO
Imports System.Xml
Imports System.Math

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True when the file is missing or the code is not in the list, and False only when
    ''' the file is found. The file is chosen by the parameter languasge.
    ''' </summary>
    Public Function checkResxFile(ByVal languasge As String) As Boolean
        ' Holds the path read from one of the class's RESX fields; it is only assigned for a code
        ' the Select Case lists.
        Dim strNachschlagedatei As String
        Dim directoryResult As String
        ' The match is exact and case-sensitive under the default binary comparison, so "DEU" or "
        ' deu" reaches Case Else; 28 codes are listed, each mapped to its own RESX path field.
        Select Case languasge
            Case "deu"
                strNachschlagedatei = RESXdeu
            Case "eng"
                strNachschlagedatei = RESXeng
            Case "ita"
                strNachschlagedatei = RESXita
            Case "fra"
                strNachschlagedatei = RESXfra
            Case "spa"
                strNachschlagedatei = RESXspa
            Case "hol"
                strNachschlagedatei = RESXhol
            Case "ung"
                strNachschlagedatei = RESXung
            Case "tch"
                strNachschlagedatei = RESXtch
            Case "slk"
                strNachschlagedatei = RESXslk
            Case "rus"
                strNachschlagedatei = RESXrus
            Case "rum"
                strNachschlagedatei = RESXrum
            Case "pol"
                strNachschlagedatei = RESXpol
            Case "dan"
                strNachschlagedatei = RESXdan
            Case "trk"
                strNachschlagedatei = RESXtrk
            Case "bul"
                strNachschlagedatei = RESXbul
            Case "hrv"
                strNachschlagedatei = RESXhrv
            Case "grc"
                strNachschlagedatei = RESXgrc
            Case "ser"
                strNachschlagedatei = RESXser
            Case "mak"
                strNachschlagedatei = RESXmak
            Case "prt"
                strNachschlagedatei = RESXprt
            Case "ltu"
                strNachschlagedatei = RESXltu
            Case "lva"
                strNachschlagedatei = RESXlva
            Case "est"
                strNachschlagedatei = RESXest
            Case "ukr"
                strNachschlagedatei = RESXukr
            Case "svn"
                strNachschlagedatei = RESXsvn
            Case "swe"
                strNachschlagedatei = RESXswe
            Case "fin"
                strNachschlagedatei = RESXfin
            Case "nor"
                strNachschlagedatei = RESXnor
            ' Unknown codes leave strMsgReadResXFile untouched and report True, the same result as
            ' a missing file, so callers cannot tell the two cases apart from the return value.
            Case Else
                Return True
        End Select
        ' Dir returns an empty string when nothing on disk matches the path, which is the test for
        ' a missing file; because Dir takes patterns, a path containing wildcards passes if any
        ' file matches.
        directoryResult = Dir(strNachschlagedatei)
        If directoryResult = "" Then
            ' Prepends the missing file's path to the shared message text, so a caller showing
            ' strMsgReadResXFile names the file; each failing call adds the path again in front.
            strMsgReadResXFile = strNachschlagedatei & " " & strMsgReadResXFile
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Builds the path to SPR_ZUO.DAT from ETCFolder, reads it line by line through
    ''' GetLICD_from_stream and returns the number found for inLanguage; a missing language or any
    ''' exception while opening or reading shows a message box and gives a negative result instead
    ''' of throwing.
    ''' </summary>
    Public Function GetLCIDValueFromLanguage(ByVal inLanguage As String) As Integer
        Dim aStreamReader As StreamReader
        Dim tmpLCID As Integer
        Dim sprzuordnung As String


        ' When ETCFolder is empty, getETCPathFromRegistry runs before the path is built; the file
        ' name is appended by plain concatenation, so ETCFolder has to end with a path separator.
        If ETCFolder = "" Then
            getETCPathFromRegistry()
            sprzuordnung = ETCFolder + "SPR_ZUO.DAT"
        Else

            sprzuordnung = ETCFolder + "SPR_ZUO.DAT"
        End If
        ' The Finally block runs after either Return and after the Catch, so the reader is closed
        ' on every path out of the Try.
        Try
            ' If OpenText throws (file missing, folder wrong), aStreamReader stays Nothing, the
            ' Catch shows the exception text, and the Finally test skips Close.
            aStreamReader = File.OpenText(sprzuordnung)
            ' -1 here covers both a language code with no matching line and a matching line whose
            ' value could not be read as a number.
            tmpLCID = GetLICD_from_stream(aStreamReader, inLanguage)
            If (tmpLCID = -1) Then
                MsgBox("language " + inLanguage + " not found")
                Return CType(tmpLCID = -1, Integer)
            Else
                Return tmpLCID
            End If
        Catch e As Exception
            MsgBox(e.Message)
            Return -1
        Finally
            If aStreamReader IsNot Nothing Then
                aStreamReader.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Scans the reader from its current position and returns the value from the first line whose
    ''' first three characters equal searchLanguage, or -1 when the end is reached without a match;
    ''' the reader is left positioned after the matching line and is not closed here.
    ''' </summary>
    Public Function GetLICD_from_stream(ByVal inStream As StreamReader, ByVal searchLanguage As String) As Integer
        Dim langCountry As Boolean
        Dim readString As String
        Dim tmpLCID As Integer

        langCountry = False
        ' Peek returns -1 at end of stream, so the loop stops at end of file or right after the
        ' first match; later lines with the same code are never read.
        While Not langCountry And Not inStream.Peek = -1
            readString = inStream.ReadLine
            ' A line shorter than three characters makes the Substring in GetLanguage_from_String
            ' throw, which leaves this method and is caught by the caller's Catch.
            If GetLanguage_from_String(readString, searchLanguage) Then
                tmpLCID = GetLICDValue_from_String(readString, searchLanguage)
                langCountry = True
            End If
        End While
        ' Once a line has matched, its parsed value is returned as is, so a -1 from
        ' GetLICDValue_from_String for an unreadable value also comes back as -1.
        If langCountry Then
            Return tmpLCID
        Else
            Return -1
        End If
    End Function


    ''' <summary>
    ''' Returns the integer written between the fourth and fifth '@' of the line, for example
    ''' "abc@p@q@r@42@s" gives 42; any exception from Substring or CInt turns into -1.
    ''' </summary>
    Public Function GetLICDValue_from_String(ByVal inString As String, ByVal searchLanguage As String) As Integer
        Dim atCount As Integer
        Dim licdValue As String
        Dim returnValue As Integer

        Try
            'suche nach dem 4.@
            atCount = inString.IndexOf("@", 0)
            ' Each search starts one character after the previous '@', so after these calls
            ' atCount holds the index of the fourth '@' (9 in the example "abc@p@q@r@42@s").
            atCount = inString.IndexOf("@", atCount + 1)
            atCount = inString.IndexOf("@", atCount + 1)
            atCount = inString.IndexOf("@", atCount + 1)
            'das naechste @ begrenzt den licd-Wert ab position 4+1
            Dim indexlicValue As Integer
            ' In the example the fifth '@' is at index 12, so the value spans from index 10 with
            ' length 12 - 9 - 1 = 2, giving "42".
            indexlicValue = inString.IndexOf("@", atCount + 1)
            licdValue = inString.Substring(atCount + 1, indexlicValue - atCount - 1)
            ' CInt converts the text and throws for text that is not a number, which the Catch
            ' turns into -1.
            returnValue = CInt(licdValue)
        Catch e As Exception
            returnValue = -1
        End Try
        Return returnValue
    End Function


    ''' <summary>
    ''' Returns True when the first three characters of the line, lowered, equal searchLanguage;
    ''' with no match the function ends without a Return and yields the Boolean default False.
    ''' </summary>
    Public Function GetLanguage_from_String(ByVal inString As String, ByVal searchLanguage As String) As Boolean
        ' Declared without a type, so under Option Strict Off it is an Object and ToLower and the
        ' comparison are resolved at run time.
        Dim tmpLanguage

        ' Throws ArgumentOutOfRangeException for lines shorter than three characters, such as
        ' empty lines in the file.
        tmpLanguage = inString.Substring(0, 3)
        ' Only the line's code is lowered; searchLanguage is compared as given, so callers must
        ' pass it in lower case for a match.
        tmpLanguage = tmpLanguage.ToLower
        If tmpLanguage = searchLanguage Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Writes a .resx file at the path resxLang holding the German texts of the form, keyed by
    ''' control, tooltip and message names; every value is a String.
    ''' </summary>
    Public Sub schreibeTextRessourcen(ByVal resxLang As String)
        ' The writer creates the file at resxLang; the entries added below are only written out
        ' when Close is called at the end.
        Dim resX As New System.Resources.ResXResourceWriter(resxLang)

        resX.AddResource("FormText", "Fassadenmodellierer")
        resX.AddResource("ButtonAbbrechen", "Abbrechen")
        resX.AddResource("ButtonInternetShop", "Hersteller-Kataloge")
        resX.AddResource("ButtonOK", "OK")
        resX.AddResource("ButtonCreate", "Erzeugen")
        resX.AddResource("MenuItemDatei", "Datei")
        resX.AddResource("MenuItemNeu", "Neu")
        resX.AddResource("MenuItemOpen", "Öffnen")
        resX.AddResource("MenuItemSave", "Speichern unter...")
        resX.AddResource("MenuItemSave1", "Speichern")
        resX.AddResource("MenuItemSavePicture", "Speichern Grafik unter...")
        resX.AddResource("MenuItemClose", "Beenden")
        resX.AddResource("MenuItemHilfe", "Hilfe")
        resX.AddResource("MenuItemInhalt", "Inhalt")
        resX.AddResource("MenuItemVersion", "Info")
        'Formular-Tabs
        resX.AddResource("TabPageGeometrie", "Geometrie")
        resX.AddResource("TabPageElemente", "Elemente")
        ''''''''''''''''''''''''new Tab Geometrie
        resX.AddResource("GroupBoxEPosition", "Position")
        resX.AddResource("GroupEGroesse", "Grösse")
        resX.AddResource("GroupBoxFixH", "Fix")
        resX.AddResource("GroupBoxETeilung", "Teilung")
        resX.AddResource("GroupBoxFTyp", "Typ")
        resX.AddResource("GroupBoxEVerbindung", "Verbund")
        resX.AddResource("GroupBoxElTyp", "Elemente")
        resX.AddResource("GroupBoxRand", "Rand")
        resX.AddResource("GroupboxFassade", "Fassade")
        resX.AddResource("LabelFasElemente", "Fassaden-Elemente")
        resX.AddResource("LabelDatenbank", "Datenbank")
        resX.AddResource("LabelStatistik", "Statistik")
        resX.AddResource("ButtonreadNOIXML", "LeseXML")
        resX.AddResource("ButtonAusgabeText", "AusgabeText")
        resX.AddResource("LabelAusgabeDatei", "AusgabeDatei")
        resX.AddResource("ButtonTextAnzeige", "TextAusgabe")
        resX.AddResource("LabelAbmessung", "Abmessung")
        resX.AddResource("Labelmin", "min")
        resX.AddResource("Labelmax", "max")
        resX.AddResource("LabelCode", "Code")
        resX.AddResource("LabelOffsetX", "Offset x")
        resX.AddResource("LabelOffsetY", "Offset y")
        'Groupbox in Tab2
        resX.AddResource("GroupBoxHElemente", "Horizontale Elemente")
        resX.AddResource("GroupBoxVElemente", "Vertikale Elemente")
        resX.AddResource("GroupBoxFElemente", "Feld-Elemente")
        'Checkbox in Tab2
        resX.AddResource("CheckBoxHPR", "Riegel")
        resX.AddResource("CheckBoxHDS", "Deckschale")
        resX.AddResource("CheckBoxHFU", "Fuge")
        resX.AddResource("CheckBoxHFB", "Anschluss unten")
        resX.AddResource("CheckBoxHZA", "Anschluss oben")
        resX.AddResource("CheckBoxVPR", "Pfosten")
        resX.AddResource("CheckBoxVDS", "Deckschale")
        resX.AddResource("CheckBoxVFU", "Fuge")
        resX.AddResource("CheckBoxVZL", "Anschluss links")
        resX.AddResource("CheckBoxVZR", "Anschluss rechts")
        resX.AddResource("CheckBoxEGL", "Glasfeld")
        resX.AddResource("CheckBoxEPA", "Panel")
        resX.AddResource("CheckBoxETL", "Tür links")
        resX.AddResource("CheckBoxETR", "Tür rechts")
        resX.AddResource("CheckBoxET2", "Tür 2flg")
        resX.AddResource("CheckBoxEFL", "Fenster links")
        resX.AddResource("CheckBoxEFR", "Fenster rechts")
        resX.AddResource("CheckBoxEFK", "Kipp-Fenster")
        resX.AddResource("CheckBoxEFS", "Schwing-Fenster")
        resX.AddResource("CheckBoxEX", "Leer-Feld")
        '''''''''''''''''' Labels in Progressbar
        resX.AddResource("LabelProgressFertig", " ")
        resX.AddResource("LabelProgressDragDrop", "Fassadendatei per Drag&Drop in Dormerio-Zeichenfläche ziehen! ->")
        resX.AddResource("LabelProgressVerschmelzePunkte", "Verschmelze Punkte")
        resX.AddResource("LabelProgressSortiereFelder", "Sortiere Felder")
        resX.AddResource("LabelProgressAktualisierungSpaltenIndex", "Aktualisierung Spalten-Index")
        resX.AddResource("LabelProgressAktualisierungZeilenIndex", "Aktualisierung Zeilen-Index")
        resX.AddResource("LabelProgressEntferneNullFelder", "Entferne Null-Felder")
        resX.AddResource("LabelProgressErzeugeFelder", "Erzeuge Felder")
        resX.AddResource("LabelProgressErzeugeH_Elemente", "Erzeuge H-Elemente")
        resX.AddResource("LabelProgressErzeugeV_Elemente", "Erzeuge V-Elemente")
        resX.AddResource("LabelProgressOptimiereH_Elemente", "Optimiere H-Elemente")
        resX.AddResource("LabelProgressOptimiereV_Elemente", "Optimiere V-Elemente")
        resX.AddResource("LabelProgressUnterteileH_Elemente", "Unterteile H-Elemente")
        resX.AddResource("LabelProgressUnterteileV_Elemente", "Unterteile V-Elemente")
        resX.AddResource("LabelProgressZeichneFelder", "Zeichne Felder")
        resX.AddResource("LabelProgressZeichneV_Elemente", "Zeichne V-Elemente")
        resX.AddResource("LabelProgressZeichneH_Elemente", "Zeichne H-Elemente")
        resX.AddResource("LabelProgressBereinigenRaender", "Bereinige Ränder")
        resX.AddResource("LabelProgressAktStatistik", "Aktualisiere Statistik")
        resX.AddResource("LabelProgressAktText", "Aktualisiere Text")
        resX.AddResource("LabelProgressGroesseH", "GrösseH")
        resX.AddResource("LabelProgressGroesseV", "GrösseV")
        resX.AddResource("LabelProgressTeilungH", "TeilungH")
        resX.AddResource("LabelProgressTeilungV", "TeilungV")
        resX.AddResource("LabelProgressVerbindung", "Verbindung")
        resX.AddResource("LabelProgressFassadenTyp", "FassadenTyp")
        resX.AddResource("LabelProgressElementTyp", "ElementTyp")
        resX.AddResource("LabelProgressElementRand", "ElementRand")
        resX.AddResource("LabelProgressNichts", "Nichts")
        resX.AddResource("LabelProgressgeaendert", "geändert")
        '    Listbox in Tab1
        resX.AddResource("strTxtListBoxFassade", "Fassade")
        resX.AddResource("strTxtListBoxZeile", "Zeile")
        resX.AddResource("strTxtListBoxSpalte", "Spalte")
        resX.AddResource("strTxtListBoxFeld", "Feld")
        resX.AddResource("strTxtListBoxPositionV", "PositionV")
        resX.AddResource("strTxtListBoxPositionH", "PositionH")
        resX.AddResource("strTxtListBoxGroesseV", "GrösseV")
        resX.AddResource("strTxtListBoxGroesseH", "GrösseH")
        resX.AddResource("strTxtListBoxTeilungV", "TeilungV")
        resX.AddResource("strTxtListBoxTeilungH", "TeilungH")
        resX.AddResource("strTxtListBoxElementTyp", "ElementTyp")
        resX.AddResource("strTxtListBoxVElement", "VElement")
        resX.AddResource("strTxtListBoxLaenge", "Länge")
        resX.AddResource("strTxtListBoxHElement", "HElement")
        resX.AddResource("strTxtListBoxAnzahl", "Anzahl")
        resX.AddResource("strTxtListBoxFlaeche", "Fläche")
        ''''''''''''''''''''''noch nicht in Tab1
        resX.AddResource("strTxtListBoxFelder", "Felder")
        resX.AddResource("strLabelNoPreview", "keine Vorschau")
        resX.AddResource("strLabelNodescription", "keine Beschreibung")
        resX.AddResource("strLabelFacadeType", "Fassadentyp")


        'Tooltips
        resX.AddResource("StatusbarText", "Drücken Sie F1, um Hilfe zu erhalten.")
        resX.AddResource("ToolTipButtonOK", "Rückkehr zu Dormerio")
        resX.AddResource("ToolTipRadioButtonFassade", "Bearbeitungsmodus Fassade")
        resX.AddResource("ToolTipRadioButtonZeile", "Bearbeitungsmodus Zeile")
        resX.AddResource("ToolTipRadioButtonSpalte", "Bearbeitungsmodus Spalte")
        resX.AddResource("ToolTipRadioButtonFeld", "Bearbeitungsmodus Feld")
        resX.AddResource("ToolTipCheckBoxSumme", "Summenfunktion")
        resX.AddResource("ToolTipButtonNeuzeichnen", "Neuzeichnen")
        resX.AddResource("ToolTipRadioButtonScV", "Breite H/V-Elemente maßstäblich")
        resX.AddResource("ToolTipRadioButtonkV", "Breite H/V-Elemente konstant")
        resX.AddResource("ToolTipCheckBoxDrwNr", "Anzeige FeldNr./-größen")
        resX.AddResource("ToolTipCheckBoxZS", "Anzeige Bemaßung")
        resX.AddResource("ToolTipFGroessePick", "Eingabe Fassadenpunkte in Dormerio")
        resX.AddResource("ToolTipButtonFGroesseUebernehmen", "Übernahme Lage+Grösse einer bestehenden Fassade in Dormerio")
        resX.AddResource("ToolTipButtonApply", "Übernahme Änderungen")
        resX.AddResource("ToolTipButtonOpen", "Öffnen Fassade")
        resX.AddResource("ToolTipButtonSave", "Speichern Fassade")
        resX.AddResource("ToolTipButtonResetFassade", "Rücksetzen Fassade")
        resX.AddResource("ToolTipButtonEinlesenausCAD", "Übernahme komplette Fassade aus Dormerio")
        resX.AddResource("ToolTipButtonShowCritical", "Markierung kritischer Abmessungen")
        resX.AddResource("ToolTipButtonCreate", "Erzeugen Fassade")
        resX.AddResource("ToolTipButtonAbbrechen", "Abbrechen")
        resX.AddResource("ToolTipButtonReadXML", "Einlesen XML-Vorlage")
        resX.AddResource("ToolTipFile", "FassadenDatei")
        resX.AddResource("ToolTipButtonInternetShop", "Herstellerspezifische FassadenMakros im Internet")
        resX.AddResource("ToolTipCheckBoxDrwHVNr", "Anzeige V/H-Element-Nr.")
        resX.AddResource("ToolTipRadioButtonRaster", "Anzeige Raster")
        resX.AddResource("ToolTipButtonOpenTab2", "Öffnen Einstellungen")
        resX.AddResource("ToolTipButtonSaveTab2", "Speichern Einstellungen")
        resX.AddResource("ToolTipButtonResetConfig", "Rücksetzen Einstellungen")
        resX.AddResource("ToolTipButtonTextAnzeige", "Textausgabe Datenbank")
        resX.AddResource("ToolTipCheckBoxEqualH", "gleiche Größe horizontal")
        resX.AddResource("ToolTipCheckBoxEqualV", "gleiche Größe vertikal")
        resX.AddResource("ToolTipNumericUpDownEPositionH", "Spalten-Nummer")
        resX.AddResource("ToolTipNumericUpDownEPositionV", "Zeilen-Nummer")
        resX.AddResource("ToolTipTextBoxEGroesseH", "Element-Größe horizontal")
        resX.AddResource("ToolTipTextBoxEGroesseV", "Element-Größe vertikal")
        resX.AddResource("ToolTipRadioButtonEFixL", "Rand links fest")
        resX.AddResource("ToolTipRadioButtonEFixR", "Rand rechts fest")
        resX.AddResource("ToolTipRadioButtonEFixO", "Rand oben fest")
        resX.AddResource("ToolTipRadioButtonEFixU", "Rand unten fest")
        resX.AddResource("ToolTipNumericUpDownETeilungH", "Unterteilung horizontal")
        resX.AddResource("ToolTipNumericUpDownETeilungV", "Unterteilung vertikal")
        resX.AddResource("ToolTipTextBoxTeilungsGroesseH", "Unterteilungs-Größe horizontal")
        resX.AddResource("ToolTipTextBoxTeilungsGroesseV", "Unterteilungs-Größe vertikal")
        resX.AddResource("ToolTipRadioButtonTeilungAE", "Anzahl fest, Abstand errechnet sich")
        resX.AddResource("ToolTipRadioButtonTeilungA", "Abstand fest, Anzahl errechnet sich, Rest am Ende")
        resX.AddResource("ToolTipRadioButtonTeilungE", "Abstand fest, Anzahl errechnet sich, Rest am Anfang")
        resX.AddResource("ToolTipRadioButtonTeilungM", "Abstand fest, Anzahl errechnet sich, Rest beidseitig")
        resX.AddResource("ToolTipTextBoxTeilungRest", "Restlänge")
        resX.AddResource("ToolTipCheckBoxEL", "Pfosten am linken Rand")
        resX.AddResource("ToolTipCheckBoxER", "Pfosten am rechten Rand")
        resX.AddResource("ToolTipCheckBoxEU", "Riegel am unteren Rand")
        resX.AddResource("ToolTipCheckBoxEO", "Riegel am oberen Rand")
        resX.AddResource("ToolTipRadioButtonEVerbH1", "verschmelze mit rechtem Nachbarfeld")
        resX.AddResource("ToolTipRadioButtonEVerbH2", "verschmelze mit linkem Nachbarfeld")
        resX.AddResource("ToolTipRadioButtonEVerbV1", "verschmelze mit oberem Nachbarfeld")
        resX.AddResource("ToolTipRadioButtonEVerbV2", "verschmelze mit unterem Nachbarfeld")
        resX.AddResource("ToolTipRadioButtonFTypx", "Pfosten/Riegel unterteilt")
        resX.AddResource("ToolTipRadioButtonFTypV", "Pfosten durchgehend /Riegel unterteilt")
        resX.AddResource("ToolTipRadioButtonFTypVopt", "Pfosten durchgehend /Riegel unterteilt, optimiert")
        resX.AddResource("ToolTipRadioButtonFTypH", "Pfosten unterteilt /Riegel durchgehend")
        resX.AddResource("ToolTipRadioButtonFTypHopt", "Pfosten unterteilt /Riegel durchgehend, optimiert")
        resX.AddResource("ToolTipRadioButtonFTypVH", "Pfosten/Riegel durchgehend")
        resX.AddResource("ToolTipLabelLageInfo", "Lage noch nicht festgelegt")
        resX.AddResource("ToolTipButtonRekonstrAusAttr", "Rekonstruiere Fassade aus Attribut")
        'MsgBox
        'Fassadenmodellierer
        resX.AddResource("MsgBoxInvMatrixNothing", "Abbruch, Inversionsmatrix leer!")
        resX.AddResource("MsgBoxUnableToInvMatrix", "Abbruch, Inversion nicht möglich!")
        resX.AddResource("MsgBoxDormerioFunctionClose", "Bitte Funktion in Dormerio beenden")
        resX.AddResource("MsgBoxError", "Fehler")
        resX.AddResource("MsgBoxUnknownElements1", "Es wurden unbekannte Elemente ausgewählt")
        resX.AddResource("MsgBoxUnknownElements2", "(Einzelpunkt/Symbolpunkt, Spline, Elementverbindung ...)")
        resX.AddResource("MsgBoxNoFacade", "Ausgewähltes Makro ist keine Fassade")
        resX.AddResource("MsgBoxBasicEdgeHorizontal", "Grundkante muß horizontal sein!")

        'Form1
        resX.AddResource("strMsgBoxVorlageohneFGL", "Vorlage enthält keine Fassade!")
        resX.AddResource("strMsgBoxDormerioNotInstalled", "Dormerio 2006 nicht installiert!")
        resX.AddResource("strMsgBoxHelpnotExists", "Hilfe-Datei nicht installiert!")
        resX.AddResource("strMsgBoxPointsEqual", "Zwei der eingegebenen Punkte sind gleich!")
        ' vbCrLf puts a line break into the stored value, so the message box shows the text on two
        ' lines; the same applies to the two summary hints below.
        resX.AddResource("strMsgBoxNoLicense", "Es ist keine Lizenz verfügbar. Bitte prüfen Sie, in der Lizenzverwaltung," & vbCrLf & " ob eine Lizenz aktiviert ist.")
        'MsgBoxHinweisSumme
        resX.AddResource("strMsgBoxHinweisSumme", "Fassade im Bezugsmaßstab 1:500 " & vbCrLf & "und mit aktivierter Summenfunktion auswählen!")
        resX.AddResource("strMsgBoxHinweisSumme1", "Bitte nur eine Fassade mit aktivierter Summenfunktion auswählen!" & vbCrLf & "Nochmal versuchen?")
        resX.AddResource("strMsgBoxHinweis", "Hinweis")
        'unbekannte Datei für Einlesen
        resX.AddResource("unbenannt", "unbenannt")
        'msgboxnopanel
        resX.AddResource("strMsgBoxNoPanels", "Keine Feldmakros gefunden!")
        resX.AddResource("strMsgBoxSave", "Möchten Sie die Änderungen speichern?")
        resX.AddResource("strMsgBoxNoMacro", "Ein ausgewähltes Element ist kein Makro!")
        'Create FacadeTemplate (Punkte markieren)
        resX.AddResource("strMsgPunkt1", "Breite - Punkt1 (linker unterer Punkt)")
        resX.AddResource("strMsgPunkt2", "Breite - Punkt2 (rechter unterer Punkt)")
        resX.AddResource("strMsgPunkt3", "Höhe - Punkt3 (rechter oberer Punkt)")
        resX.AddResource("strInsertPoint", "Einfügepunkt")
        resX.AddResource("strRotationH", "Drehung-H")
        resX.AddResource("strRotationV", "Drehung-V")
        '	msgboxnotinFacade
        resX.AddResource("strMsgBoxnotinFacade", "Die außerhalb der Fassade liegenden Felder wurden ignoriert!")
        '   strMsgBoxIsolatedPanelsIgnored
        resX.AddResource("strMsgBoxIsolatedPanelsIgnored", "Isolierte Felder wurden ignoriert!")
        resX.AddResource("strMsgBoxNoTemplate", "Keine Fassadentyp-Datei gefunden!")
        'openfiledialog
        resX.AddResource("Facade-Files", "Fassaden-Dateien")
        resX.AddResource("BMP-Files", "BMP-Dateien")
        resX.AddResource("PNG-Files", "PNG-Dateien")
        resX.AddResource("FacadeConfig-Files", "FassadenConfig-Dateien")
        resX.AddResource("AllRightsReserved", "Alle Rechte vorbehalten")
        'startfacadeDeleteFacade
        resX.AddResource("strMsgBoxDeleteFacade", "Fassade in Dormerio löschen?")
        'createFacadeMacro strmsgboxdormeriofunctionclose_ndw
        resX.AddResource("strMsgBoxDormerioFunctionClose_ndw", "Eine freie Ndw Datei oder ein freier Plan ist geöffnet, bitte schließen.")
        'ButtonsButtonCreateMacro
        resX.AddResource("strMsgBoxPlanModus", "Erzeugen ist im Planmodus ist nicht möglich, bitte wechseln Sie in den Teilbildmodus")

        ' Close writes the collected entries to the file and releases it; without this call the
        ' resource file would not receive its contents.
        resX.Close()
    End Sub



End Class
