' Applies pending panel edits to the selected facade fields, and moves templates and the facade
' model between files and XmlSerializer objects. aendereFeldermitListen walks the field indexes in
' drwAktElements and changes the matching entries of FassadeDB.E. It sets regen whenever something
' was changed. Template import passes a file through a chain of text substitutions, each writing a
' numbered intermediate file (vorlage1.xml to vorlage3.xml) that the next step reads, and then
' deserializes the last file into NOI_DB. The helpers share form-level state such as RESFolder,
' TMPFolder, language and b_additionalMessagesIsEnabled.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Math
Imports Skybound.VisualStyles

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region "Felder aendern"

    ''' <summary>
    ''' Applies pending edits in a fixed order: vertical size, horizontal size, element type,
    ''' vertical division, horizontal division, connections, then borders. Each block loops over
    ''' drwAktElements, whose entries are indexes into FassadeDB.E. Sizes are passed on as
    ''' differences. For example, a target EGroesseV of 1200 on a field with GroesseV 1000 gives
    ''' deltaV = 200 for aendereFeldGroesseV.
    ''' </summary>
    Sub aendereFeldermitListen()
        Dim deltaH, deltaV As Double
        Dim pruefeEingabeOK As Boolean
        Dim EGroesseT, anzFeld, anzFensterFeld As Integer
        Dim feldOK As Boolean
        Dim nachbar As Richtung
        Dim Feld0 As New Feld
        nachbar = New Richtung
        Feld0 = lesePanelFeld()
        Dim AktFix As Fix
        'Aendern der Kantengroessen aufgrund absoluter Werte
        If CheckBoxEqualV.Checked Or GroesseVgeaendert Then
            For anzFeld = 0 To drwAktElements.Count - 1
                EGroesseT = drwAktElements(anzFeld)
                ' AktFix is reloaded from EFix for every field, so each call starts from the same
                ' fix setting.
                AktFix = EFix
                If (EGroesseV <> FassadeDB.E(EGroesseT).GroesseV) And ((EGroesseV > 0)) Then
                    deltaV = EGroesseV - FassadeDB.E(EGroesseT).GroesseV
                    aendereFeldGroesseV(FassadeDB, EGroesseT, deltaV, AktFix)
                    GroesseVgeaendert = True
                    regen = True
                End If
            Next
        End If
        ' Same as the vertical block, using the horizontal target EGroesseH and
        ' aendereFeldGroesseH.
        If CheckBoxEqualH.Checked Or GroesseHgeaendert Then
            For anzFeld = 0 To drwAktElements.Count - 1
                EGroesseT = drwAktElements(anzFeld)
                AktFix = EFix
                If (EGroesseH <> FassadeDB.E(EGroesseT).Groesseh) And ((EGroesseH > 0)) Then
                    deltaH = EGroesseH - FassadeDB.E(EGroesseT).Groesseh
                    aendereFeldGroesseH(FassadeDB, EGroesseT, deltaH, AktFix)
                    GroesseHgeaendert = True
                    regen = True
                End If
            Next
        End If
        ' Only fields whose current type differs from ETyp are retyped.
        If ETypgeaendert Then
            For anzFeld = 0 To drwAktElements.Count - 1
                EGroesseT = drwAktElements(anzFeld)
                If ETyp <> FassadeDB.E(EGroesseT).ElementTyp Then aendereETyp(EGroesseT, ETyp)
            Next
        End If
        ' A division count above 1 splits every selected field into that many parts. With 1 or
        ' less nothing is split and the pending flag is cleared. Clearing Verbindunggeaendert
        ' afterwards keeps a connection request from being applied in the same pass as a division.
        If TeilungVgeaendert Then
            pruefeEingabeOK = False
            For anzFeld = 0 To drwAktElements.Count - 1
                anzFensterFeld = drwAktElements(anzFeld)
                feldOK = True
                If ((ETeilungV > 1) And (feldOK)) Then
                    teileFeldV(FassadeDB, anzFensterFeld, ETeilungV)
                    regen = True
                    pruefeEingabeOK = True
                End If
            Next
            If (pruefeEingabeOK = True) Then
                regen = True
            Else
                TeilungVgeaendert = False
            End If
            ' The spinner goes back to 1 so the next pass does not divide again unless a new count
            ' is entered.
            NumericUpDownETeilungV.Value = 1
            Verbindunggeaendert = False
        End If
        ' Horizontal counterpart of the vertical division above, driven by EteilungH and
        ' teileFeldH.
        If TeilungHgeaendert Then
            pruefeEingabeOK = False
            For anzFeld = 0 To drwAktElements.Count - 1
                anzFensterFeld = drwAktElements(anzFeld)
                feldOK = True
                If ((EteilungH > 1) And (feldOK)) Then
                    teileFeldH(FassadeDB, anzFensterFeld, EteilungH)
                    regen = True
                    pruefeEingabeOK = True
                End If
            Next
            If (pruefeEingabeOK = True) Then
                regen = True
            Else
                TeilungHgeaendert = False
            End If
            NumericUpDownETeilungH.Value = 1
            Verbindunggeaendert = False
        End If
        ' For each checked direction, nachbar holds a unit offset (H of +1 or -1, or V of +1 or
        ' -1) and verbindeFelderinDB tries to join the field with that neighbour, reporting
        ' through pruefeEingabeOK. If the flag is True after the loop, regen is set; otherwise the
        ' request is dropped.
        If Verbindunggeaendert Then
            pruefeEingabeOK = False
            For anzFeld = 0 To drwAktElements.Count - 1
                anzFensterFeld = drwAktElements(anzFeld)
                feldOK = True
                If (feldOK) Then
                    If EVerbH1 Then
                        nachbar.H = 1
                        nachbar.V = 0
                        verbindeFelderinDB(FassadeDB, anzFensterFeld, nachbar, pruefeEingabeOK)
                    End If
                    If EVerbH2 Then
                        nachbar.H = -1
                        nachbar.V = 0
                        verbindeFelderinDB(FassadeDB, anzFensterFeld, nachbar, pruefeEingabeOK)
                    End If
                    If EVerbV1 Then
                        nachbar.H = 0
                        nachbar.V = 1
                        verbindeFelderinDB(FassadeDB, anzFensterFeld, nachbar, pruefeEingabeOK)
                    End If
                    If EVerbV2 Then
                        nachbar.H = 0
                        nachbar.V = -1
                        verbindeFelderinDB(FassadeDB, anzFensterFeld, nachbar, pruefeEingabeOK)
                    End If
                End If
            Next
            If (pruefeEingabeOK = True) Then
                regen = True
            Else
                Verbindunggeaendert = False
            End If
            ' Each direction is cleared both in its radio button and in its mirrored flag, so the
            ' next pass starts with no direction selected.
            RadioButtonEVerbH1.Checked = False
            EVerbH1 = False
            RadioButtonEVerbH2.Checked = False
            EVerbH2 = False
            RadioButtonEVerbV1.Checked = False
            EVerbV1 = False
            RadioButtonEVerbV2.Checked = False
            EVerbV2 = False
        End If
        ' The flag is cleared first and set again only when aendereFeldRand reports success, so it
        ' ends True only if some border actually changed. A side value of -2 is applied only where
        ' the field's side value is above -2, and -1 only where it is exactly -2. For example, E_L
        ' = -2 with elementl = 5 is applied, and with elementl = -2 it is skipped.
        If ERandgeaendert Then
            ERandgeaendert = False
            For anzFeld = 0 To drwAktElements.Count - 1
                anzFensterFeld = drwAktElements(anzFeld)
                If (((E_L = -2) And (FassadeDB.E(anzFensterFeld).elementl > -2)) Or ((E_L = -1) And (FassadeDB.E(anzFensterFeld).elementl = -2))) Then
                    nachbar.H = -1
                    nachbar.V = 0
                    aendereFeldRand(FassadeDB, anzFensterFeld, nachbar, E_L, pruefeEingabeOK)
                    ' pruefeEingabeOK is reset after each success so the next side's call is
                    ' judged on its own result.
                    If pruefeEingabeOK Then
                        pruefeEingabeOK = False
                        ERandgeaendert = True
                        regen = True
                    End If
                End If
                If (((E_R = -2) And (FassadeDB.E(anzFensterFeld).elementr > -2)) Or ((E_R = -1) And (FassadeDB.E(anzFensterFeld).elementr = -2))) Then
                    nachbar.H = 1
                    nachbar.V = 0
                    aendereFeldRand(FassadeDB, anzFensterFeld, nachbar, E_R, pruefeEingabeOK)
                    If pruefeEingabeOK Then
                        pruefeEingabeOK = False
                        ERandgeaendert = True
                        regen = True
                    End If
                End If
                If (((E_U = -2) And (FassadeDB.E(anzFensterFeld).elementu > -2)) Or ((E_U = -1) And (FassadeDB.E(anzFensterFeld).elementu = -2))) Then
                    nachbar.H = 0
                    nachbar.V = -1
                    ' The bottom border is left alone for fields whose element type starts with
                    ' "E_T".
                    If Not FassadeDB.E(anzFensterFeld).elementtyp.startswith("E_T") Then
                        aendereFeldRand(FassadeDB, anzFensterFeld, nachbar, E_U, pruefeEingabeOK)
                        If pruefeEingabeOK Then
                            pruefeEingabeOK = False
                            ERandgeaendert = True
                            regen = True
                        End If
                    End If
                End If
                If (((E_O = -2) And (FassadeDB.E(anzFensterFeld).elemento > -2)) Or ((E_O = -1) And (FassadeDB.E(anzFensterFeld).elemento = -2))) Then
                    nachbar.H = 0
                    nachbar.V = 1
                    aendereFeldRand(FassadeDB, anzFensterFeld, nachbar, E_O, pruefeEingabeOK)
                    If pruefeEingabeOK Then
                        pruefeEingabeOK = False
                        ERandgeaendert = True
                        regen = True
                    End If
                End If
            Next
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Converts degrees to radians, e.g. 90 gives 90 / 180 * PI ≈ 1.5708. The Object parameter
    ''' makes the division late-bound, so any value that converts to a number is accepted.
    ''' </summary>
    Function WinkelGradinBogen(ByRef WinkelGrad As Object) As Double
        Dim WinkelBogen As Double
        '180 Grad= 3,14 Bogen
        WinkelBogen = (WinkelGrad / 180) * Math.PI
        Return WinkelBogen
    End Function
    ''' <summary>
    ''' Fills four arrays with the corners of a 1000 by 1000 square whose middle coordinate is 0:
    ''' (0,0,0), (1000,0,0), (1000,0,1000) and (0,0,1000). Each array needs at least three elements.
    ''' </summary>
    Sub setzePkt0123(ByRef pkt0 As Array, ByRef pkt1 As Array, ByRef pkt2 As Array, ByRef pkt3 As Array)
        pkt0(0) = 0
        pkt0(1) = 0
        pkt0(2) = 0
        pkt1(0) = 1000
        pkt1(1) = 0
        pkt1(2) = 0
        pkt2(0) = 1000
        pkt2(1) = 0
        pkt2(2) = 1000
        pkt3(0) = 0
        pkt3(1) = 0
        pkt3(2) = 1000
    End Sub
    ''' <summary>
    ''' Looks for a text file named after the selected template under
    ''' RESFolder\ftp\&lt;language&gt;\. If it exists, the whole text is shown and Return skips the
    ''' fallback text strLabelNodescription.
    ''' </summary>
    Sub showFTPDescription()
        Dim infoNOI_DB As System.IO.FileInfo
        Dim DateiPfad As String
        DateiPfad = RESFolder + "ftp\" + language + "\" + ComboBoxVorlage.Text + ".txt"
        infoNOI_DB = New System.IO.FileInfo(DateiPfad)
        If infoNOI_DB.Exists = True Then
            Dim textdatei As New System.IO.StreamReader(DateiPfad)
            LabelDescription.Text = textdatei.ReadToEnd
            textdatei.Close()
            Return
        End If
        LabelDescription.Text = strLabelNodescription
    End Sub
    ''' <summary>
    ''' Same lookup as showFTPDescription but for a .png image. Without the file, the label shows
    ''' strLabelNoPreview and any earlier image is removed.
    ''' </summary>
    Sub showFTPPreview()
        Dim infoNOI_DB As System.IO.FileInfo
        Dim DateiPfad As String
        DateiPfad = RESFolder & "ftp\" & language & "\" & ComboBoxVorlage.Text & ".png"
        infoNOI_DB = New System.IO.FileInfo(DateiPfad)
        If Not infoNOI_DB.Exists = True Then
            LabelFTPPreview.Text = strLabelNoPreview
            LabelFTPPreview.Image = Nothing
        Else
            LabelFTPPreview.Text = ""

            ' The bitmap is loaded from the path with backslashes replaced by the platform's
            ' directory separator. A Bitmap built from a file keeps that file open while the image
            ' is in use.
            Dim bmFTPPrev As New Bitmap(DateiPfad.Replace("\"c, IO.Path.DirectorySeparatorChar))
            LabelFTPPreview.Image = bmFTPPrev
        End If
    End Sub

    ''' <summary>
    ''' Reads the chosen template from the language-specific resource folder and writes the
    ''' intermediates into TMPFolder\xml\. The order matters because each step reads the previous
    ''' step's output: xmlVersionNOI is replaced by a space, XmlKopfNOI is swapped for XmlKopfVB,
    ''' then "noi:" prefixes become "NOI_" (so noi:MODEL_SECTION becomes NOI_MODEL_SECTION) before
    ''' holeXMLVorlage deserializes the result.
    ''' </summary>
    Sub ImportFTP()
        Dim name1 As String
        Dim Verzeichnis1, Verzeichnis2 As String
        name1 = ComboBoxVorlage.Text & ".ftp"
        Verzeichnis1 = RESFolder & "ftp\" & language & "\"
        Verzeichnis2 = TMPFolder & "xml\"

        ersetzeTextInput(name1, "vorlage1.xml", Verzeichnis1, Verzeichnis2, xmlVersionNOI, " ")
        ersetzeTextInput("vorlage1.xml", "vorlage2.xml", Verzeichnis2, Verzeichnis2, XmlKopfNOI, XmlKopfVB)
        ersetzeTextInput("vorlage2.xml", "vorlage3.xml", Verzeichnis2, Verzeichnis2, "noi:", "NOI_")
        holeXMLVorlage("vorlage3.xml", Verzeichnis2)
    End Sub
    ''' <summary>
    ''' Same substitution chain as ImportFTP, but the source is VorlageName.xml in RESFolder\ftp\
    ''' without a language folder. The intermediates are written into that same folder, overwriting
    ''' any earlier vorlage1.xml to vorlage3.xml there.
    ''' </summary>
    Sub ImportXML()
        Dim Name1 As String
        Dim Verzeichnis1 As String
        Name1 = VorlageName & ".xml"
        Verzeichnis1 = RESFolder + "ftp\"
        ersetzeTextInput(Name1, "vorlage1.xml", Verzeichnis1, Verzeichnis1, xmlVersionNOI, " ")
        ersetzeTextInput("vorlage1.xml", "vorlage2.xml", Verzeichnis1, Verzeichnis1, XmlKopfNOI, XmlKopfVB)
        ersetzeTextInput("vorlage2.xml", "vorlage3.xml", Verzeichnis1, Verzeichnis1, "noi:", "NOI_")
        holeXMLVorlage("vorlage3.xml", Verzeichnis1)
    End Sub

    ''' <summary>
    ''' Any read or parse error goes to the caller. Since the assignment never runs in that case,
    ''' FassadeDB keeps its previous contents.
    ''' </summary>
    Sub importDBasXML(ByVal xmlFileName As String)
        Dim myStreamReader As StreamReader
        ' The serializer is built before the Try, so a failure to build it also reaches the
        ' caller.
        Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(Fassade))
        ' Read the file.
        Try
            myStreamReader = New StreamReader(xmlFileName)

            ' Call the Deserialize method.
            FassadeDB = CType(mySerializer.Deserialize(myStreamReader), Fassade)
        Finally
            If Not myStreamReader Is Nothing Then myStreamReader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Errors go to the caller. The file is opened for overwrite first, so a failed serialization can
    ''' leave it truncated.
    ''' </summary>
    Sub exportDBasXML(ByVal xmlFileName As String)
        Dim myStreamWriter As StreamWriter
        ' Write to the file.
        Try
            myStreamWriter = New StreamWriter(xmlFileName)
            Dim mySerializer As XmlSerializer = New XmlSerializer(GetType(Fassade))
            mySerializer.Serialize(myStreamWriter, FassadeDB)
        Finally
            If Not myStreamWriter Is Nothing Then myStreamWriter.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the whole file as one string. Any exception is caught without a message, and the
    ''' caller then receives Nothing.
    ''' </summary>
    Function importFileasString(ByVal xmlFileName As String) As String
        Dim myStreamReader As StreamReader
        ' Read the file.
        Dim sourceText As String
        Try
            myStreamReader = New StreamReader(xmlFileName)

            sourceText = CType(myStreamReader.ReadToEnd, String)
        Catch e As Exception
        Finally
            If Not myStreamReader Is Nothing Then myStreamReader.Close()
        End Try
        Return sourceText
    End Function
    ''' <summary>
    ''' Reads the whole input file, replaces every occurrence of oldText and writes the result,
    ''' overwriting the output file. The reader is closed before the writer opens, so input and
    ''' output may name the same file. Read and write errors reach the caller.
    ''' </summary>
    Sub ersetzeTextInput(ByVal DateiNameE As String, ByVal DateiNameA As String, ByVal VerzeichnisE As String, ByVal VerzeichnisA As String, ByVal oldText As String, ByVal newText As String)
        Dim sFileText As String
        ' Hole XML als String 
        Dim fileReader As New System.IO.StreamReader(VerzeichnisE & DateiNameE)
        sFileText = fileReader.ReadToEnd()
        fileReader.Close()
        'aendere Kopfdaten 
        sFileText = sFileText.Replace(oldText, newText)

        ' Speichere XML aus String 
        Dim fileWriter1 As New System.IO.StreamWriter(VerzeichnisA & DateiNameA)
        fileWriter1.Write(sFileText)

        fileWriter1.Close()

    End Sub


    ''' <summary>
    ''' Does the same replacement as ersetzeTextOutput with explicit UTF-8, plus diagnostics. It
    ''' captures the text before the model section tag (NOI_ or noi: form) and shows it together
    ''' with the old and new search text and both lengths. If newText does not appear after
    ''' replacing, a message gives the position of oldText in the original, or -1. Write errors are
    ''' shown only when extra messages are enabled, and are not passed on.
    ''' </summary>
    Sub ersetzeTextOutput_extendedMessages(ByVal DateiNameE As String, ByVal DateiNameA As String, ByVal VerzeichnisE As String, ByVal VerzeichnisA As String, ByVal oldText As String, ByVal newText As String)
        Dim sFileText As String
        Dim positionDBStart, positionOldText, LengthDBStart As Integer
        Dim sDBStartText As String = "Text not found"
        ' A UTF8Encoding built with no arguments writes no byte order mark.
        Dim utf8 As New UTF8Encoding()
        ' Hole XML als String 
        Dim fileReader As New System.IO.StreamReader(VerzeichnisE & DateiNameE, utf8)
        sFileText = fileReader.ReadToEnd()

        LengthDBStart = sFileText.Length
        positionDBStart = sFileText.IndexOf("<NOI_MODEL_SECTION>")
        If positionDBStart = -1 Then positionDBStart = sFileText.IndexOf("<noi:MODEL_SECTION>")
        ' The model section tag must be present. Otherwise the position is -1 and Substring
        ' throws.
        sDBStartText = sFileText.Substring(0, positionDBStart)
        fileReader.Close()
        'aendere Kopfdaten 
        Dim sFileTextWrite As String = sFileText.Replace(oldText, newText)
        positionDBStart = sFileTextWrite.IndexOf("<NOI_MODEL_SECTION>")
        If positionDBStart = -1 Then positionDBStart = sFileTextWrite.IndexOf("<noi:MODEL_SECTION>")

        Dim sDBStartTextWrite As String = sFileTextWrite.Substring(0, positionDBStart)
        positionOldText = 0
        ' Checks whether the replacement produced newText anywhere in the output.
        positionOldText = sFileTextWrite.IndexOf(newText)
        If positionOldText = -1 Then
            sDBStartText = "Text neu" & newText & " nicht gefunden" & vbCr
            Dim positionOldText1 As Integer
            positionOldText1 = sFileText.IndexOf(oldText)
            sDBStartText = sDBStartText & "Position alter Suchtext: " & oldText & " in TextAusDatei:" & positionOldText1
            MsgBox(sDBStartText)
            sDBStartText = ""
        End If
        ' Combines the old text, any not-found note, the new text and the new header into one
        ' message.
        sDBStartText = vbCr & "alt: " & oldText & vbCr & sDBStartText & vbCr & "neu: " & newText & vbCr & sDBStartTextWrite

        ' Speichere XML aus String 
        Dim fileWriter1 As New System.IO.StreamWriter(VerzeichnisA & DateiNameA, False, utf8)
        Try
            fileWriter1.Write(sFileTextWrite)
            If b_additionalMessagesIsEnabled Then MsgBox("ersetzeTextOutput" & vbCr & "write XML succeded " & VerzeichnisA & DateiNameA & vbCr & "Länge von Textneu: " & vbTab & sFileTextWrite.Length & vbCr & _
           "Länge von Textalt: " & vbTab & vbTab & LengthDBStart & vbCr & sDBStartText)
        Catch e As Exception
            If b_additionalMessagesIsEnabled Then MsgBox("ersetzeTextOutput" & vbCr & "write XML failed " & VerzeichnisA & DateiNameA & vbCr & "Länge von Textneu: " & vbTab & sFileTextWrite.Length & vbCr & _
             "Länge von Textalt: " & vbTab & vbTab & LengthDBStart & vbCr & sDBStartText)
        Finally
            fileWriter1.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Ignores oldText and newText. Everything before the model section tag is dropped and replaced
    ''' by a fixed header of XML declaration, root element with namespace declarations and a VERSION
    ''' element. The output is written as UTF-8 without a byte order mark. Write errors are always
    ''' shown and are not passed on.
    ''' </summary>
    Sub ersetzeTextBlock_extendedMessages(ByVal DateiNameE As String, ByVal DateiNameA As String, ByVal VerzeichnisE As String, ByVal VerzeichnisA As String, ByVal oldText As String, ByVal newText As String)
        Dim sFileText As String
        Dim positionDBStart, LengthDBStart As Integer
        Dim sDBStartText As String = "Text not found"
        Dim utf8 As New UTF8Encoding()
        ' Hole XML als String 
        Dim fileReader As New System.IO.StreamReader(VerzeichnisE & DateiNameE, utf8)
        sFileText = fileReader.ReadToEnd()

        LengthDBStart = sFileText.Length
        positionDBStart = sFileText.IndexOf("<NOI_MODEL_SECTION>")
        If positionDBStart = -1 Then positionDBStart = sFileText.IndexOf("<noi:MODEL_SECTION>")
        sDBStartText = sFileText.Substring(0, positionDBStart)
        fileReader.Close()
        'aendere Kopfdaten
        Dim sKopfText As String
        sKopfText = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>"
        sKopfText = sKopfText & "<noi:DOCUMENT xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & " xmlns:noi=" & Chr(34) & "NOISchema.xsd" & _
        Chr(34) & " xmlns=" & Chr(34) & "NOISchema.xsd" & Chr(34) & " xsi:schemaLocation=" & Chr(34) & "NOISchema.xsd" & " " & "NOISchema.xsd" & Chr(34) & ">"
        sKopfText = sKopfText & "<noi:VERSION info_1=" & Chr(34) & "2006" & Chr(34) & " info_2=" & Chr(34) & "2006.0" & Chr(34) & " info_3=" & Chr(34) & Chr(34) & " />"

        ' Keeps the text from the section tag to the end, then puts the new header in front of it.
        Dim sFileTextWrite As String = sFileText.Substring(positionDBStart)
        sFileTextWrite = sFileTextWrite.Insert(0, sKopfText)

        ' Speichere XML aus String 
        Dim fileWriter1 As New System.IO.StreamWriter(VerzeichnisA & DateiNameA, False, utf8)
        Try
            fileWriter1.Write(sFileTextWrite)
            If b_additionalMessagesIsEnabled Then
                ' With extra messages on, the tag is searched again in the new text so that
                ' exactly the new header is shown.
                positionDBStart = sFileTextWrite.IndexOf("<NOI_MODEL_SECTION>")
                If positionDBStart = -1 Then positionDBStart = sFileTextWrite.IndexOf("<noi:MODEL_SECTION>")
                sDBStartText = "neuer Kopf:" & vbCr & sFileTextWrite.Substring(0, positionDBStart)
                MsgBox(sDBStartText)
            End If
        Catch e As Exception
            MsgBox(e.Message)
        Finally
            fileWriter1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Read errors propagate. A write error is shown when extra messages are enabled and passed on too.
    ''' </summary>
    Sub ersetzeTextOutput(ByVal DateiNameE As String, ByVal DateiNameA As String, ByVal VerzeichnisE As String, ByVal VerzeichnisA As String, ByVal oldText As String, ByVal newText As String)
        Dim sFileText As String
        ' Hole XML als String 
        Dim utf8 As New UTF8Encoding()
        ' The input is read explicitly as UTF-8 and the output is written as UTF-8 without a byte
        ' order mark.
        Dim fileReader As New System.IO.StreamReader(VerzeichnisE & DateiNameE, utf8)
        sFileText = fileReader.ReadToEnd()
        fileReader.Close()
        'aendere Kopfdaten 
        sFileText = sFileText.Replace(oldText, newText)
        ' Speichere XML aus String
        Dim fileWriter1 As New System.IO.StreamWriter(VerzeichnisA & DateiNameA, False, utf8)
        ' The writer is opened before the Try, so an open failure reaches the caller without a
        ' message. The bare Throw passes on the original exception with its stack trace.
        Try
            fileWriter1.Write(sFileText)
            If b_additionalMessagesIsEnabled Then
                MsgBox("ersetzeTextOutput" & vbCr & "write XML succeded " & VerzeichnisA & DateiNameA)
            End If
        Catch e As Exception
            If b_additionalMessagesIsEnabled Then
                MsgBox("ersetzeTextOutput" & vbCr & "write XML failed " & VerzeichnisA & DateiNameA)
            End If
            Throw
        Finally
            fileWriter1.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Deserializes the named file into NOI_DB as a NOI_DOCUMENT. Any exception is caught without a
    ''' message, which leaves NOI_DB unchanged. The Finally closes the reader whether or not parsing
    ''' succeeded.
    ''' </summary>
    Sub holeXMLVorlage(ByVal DName As String, ByVal VerzeichnisE As String)
        Dim myStreamReader As StreamReader
        Dim mySerializer As XmlSerializer
        ' Construct an instance of the XmlSerializer with the type
        ' of object that is being deserialized.
        mySerializer = New XmlSerializer(GetType(NOI_DOCUMENT))

        ' Read the file.
        Try
            myStreamReader = New StreamReader(VerzeichnisE & DName)

            ' Call the Deserialize method.
            NOI_DB = CType(mySerializer.Deserialize(myStreamReader), NOI_DOCUMENT)
        Catch e As Exception
        Finally
            If Not myStreamReader Is Nothing Then myStreamReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A write error is shown when extra messages are enabled and passed on to the caller. An
    ''' existing file is overwritten.
    ''' </summary>
    Sub schreibeNOIXML(ByVal DName As String, ByVal VerzeichnisA As String)

        Dim utf8 As New UTF8Encoding()
        Dim myStreamWriter As StreamWriter
        Dim mySerializer As XmlSerializer
        ' Schreibe XML
        Try
            ' The StreamWriter uses its default UTF-8 encoding and replaces any existing file.
            myStreamWriter = New StreamWriter(VerzeichnisA & DName)
            mySerializer = New XmlSerializer(GetType(NOI_DOCUMENT))
            mySerializer.Serialize(myStreamWriter, NOI_DB)
            If b_additionalMessagesIsEnabled Then
                MsgBox("ersetzeTextOutput " & vbCr & "write XML succeded " & VerzeichnisA & DName)
            End If
        Catch e As Exception
            If b_additionalMessagesIsEnabled Then
                MsgBox("ersetzeTextOutput " & vbCr & "write XML failed " & VerzeichnisA & DName)
            End If
            Throw
        Finally
            If Not myStreamWriter Is Nothing Then myStreamWriter.Close()
        End Try

    End Sub
End Class
