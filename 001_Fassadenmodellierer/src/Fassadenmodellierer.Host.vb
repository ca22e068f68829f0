' Members the first commit calls and does not hold: the talk with the CAD host (NALLCOMSERVERLib).
Imports System.Math
Imports NALLCOMSERVERLib

Partial Public Class Fassadenmodellierer

    ''' <summary>
    ''' Takes the host's paths: the temporary folder lies in the user's folder (USR\Local\FacadeModeler\).
    ''' An error of the host sets ComFehler.
    ''' </summary>
    Sub getNemPathes()
        Try
            Dim allplApp As New AllplApplication
            TMPFolder = allplApp.UsrPath & "Local\FacadeModeler\"
            ComFehler = False
        Catch ex As Exception
            ComFehler = True
            MsgBox(ex.Message, MsgBoxStyle.Critical, strMsgBoxError)
        End Try
    End Sub

    ''' <summary>Folder of the host's current project; ComFehler when there is none.</summary>
    Function getNemPrjPath() As String
        Try
            Dim allplApp As New AllplApplication
            getNemPrjPath = allplApp.ActiveProject.Path
            ComFehler = False
        Catch ex As Exception
            ComFehler = True
            MsgBox(ex.Message, MsgBoxStyle.Critical, strMsgBoxError)
            getNemPrjPath = ""
        End Try
    End Function

    ''' <summary>Asks the host's licence service for a licence of the facade modeller.</summary>
    Function getFMLicense() As Boolean
        Dim licence As New AllplLicenseService
        getFMLicense = licence.RequestLicense("FacadeModeler")
    End Function

    ''' <summary>
    ''' The host must be free for the facade: not in one of its own functions and with a project drawing
    ''' open. Otherwise the user is told and ComFehler is set.
    ''' </summary>
    Sub checkDormerioState()
        Dim allplApp As New AllplApplication
        ComFehler = True
        If allplApp.InInteraction Then
            MsgBox(strMsgBoxDormerioFunctionClose_interaction, MsgBoxStyle.Exclamation, strMsgBoxError)
        ElseIf allplApp.FreeDocumentOpen Then
            MsgBox(strMsgBoxDormerioFunctionClose_ndw, MsgBoxStyle.Exclamation, strMsgBoxError)
        Else
            ComFehler = False
        End If
    End Sub

    ''' <summary>A command of the host's NOI XML server wrapper, sent as ButtonTest sends it.</summary>
    Sub rufeCAD(ByVal CommandString As String)
        Dim parArray(3) As String
        Dim service As New AllplService
        service.Name = "IFW_InvokeLibrary"
        parArray(0) = "34000"
        parArray(1) = "4101"
        parArray(2) = "NemAll_NOI_XML_ServerWrapper10"
        parArray(3) = CommandString
        service.Parameter = parArray
        service.Execute()
    End Sub

    ''' <summary>
    ''' Writes the facade as NOI XML from the chosen template (TMP\xml\output\AusgabeName.xml) and hands it to
    ''' the host; in the drag-and-drop mode the file is listed in LBFiles instead. lsRet True: it failed.
    ''' </summary>
    Sub createFassade(ByRef lsRet As Boolean)
        Dim Verzeichnis As String = TMPFolder & "xml\"
        Dim Datei As String = AusgabeName & ".xml"
        If EnableDragDrop Then Datei = AusgabeName & (LBFiles.Items.Count + 1) & ".xml"
        lsRet = True
        Try
            exportDBasXML(TMPFolder & "temp.fas")
            ' erzeugeElementeinNOI_DB builds on the template in NOI_DB, so it starts from a fresh copy
            ImportFTP()
            If NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_MACROPLACEMENT_STYLE.name <> strVorlF_GL Then
                MsgBox(strMsgBoxVorlageohneFGL)
                Return
            End If
            erzeugeElementeinNOI_DB(NOI_DB)
            schreibeNOIXML(Datei, Verzeichnis)
            ersetzeTextBlock_extendedMessages(Datei, Datei, Verzeichnis, Verzeichnis, XmlKopfVB, XmlKopfNOI)
            ersetzeTextOutput(Datei, Datei, Verzeichnis, Verzeichnis & "output\", "NOI_", "noi:")
            If EnableDragDrop Then
                LBFiles.Items.Add(Verzeichnis & "output\" & Datei)
            Else
                rufeCAD("'import','" & Verzeichnis & "output\','" & Datei & "'")
            End If
            lsRet = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, strMsgBoxError)
        End Try
    End Sub

    ''' <summary>
    ''' What the user selected in the host, exported by the host (as Buttontest2 asks for it) and read
    ''' like a template. NOI_DB keeps the template.
    ''' </summary>
    Function holeCADAuswahl() As NOI_DOCUMENT
        Dim Verzeichnis As String = TMPFolder & "xml\"
        Dim vorlage As NOI_DOCUMENT = NOI_DB
        rufeCAD("'export','','','" & Verzeichnis & "auswahl.xml','true','false','false','false'")
        ersetzeTextInput("auswahl.xml", "auswahl1.xml", Verzeichnis, Verzeichnis, xmlVersionNOI, " ")
        ersetzeTextInput("auswahl1.xml", "auswahl2.xml", Verzeichnis, Verzeichnis, XmlKopfNOI, XmlKopfVB)
        ersetzeTextInput("auswahl2.xml", "auswahl3.xml", Verzeichnis, Verzeichnis, "noi:", "NOI_")
        NOI_DB = New NOI_DOCUMENT
        holeXMLVorlage("auswahl3.xml", Verzeichnis)
        holeCADAuswahl = NOI_DB
        NOI_DB = vorlage
    End Function

    ''' <summary>The facade (a placement of the style strVorlF_GL) among the selected; Nothing and a message if none.</summary>
    Function sucheFassade(ByVal auswahl As NOI_DOCUMENT) As NOI_BASIS_MACROPLACEMENT
        If auswahl.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT IsNot Nothing Then
            For Each p As NOI_BASIS_MACROPLACEMENT In auswahl.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT
                If p.NOI_BASIS_MACROPLACEMENT_STYLE.name = strVorlF_GL Then Return p
            Next
        End If
        MsgBox(strMsgBoxNoFacade, MsgBoxStyle.Exclamation, strMsgBoxError)
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the facade's size (FGroesseH/V, m) and position (GlobalMatrix) from three corners in the host
    ''' (mm): left bottom, right bottom, right top. GlobalMatrix maps the 1000 square of setzePkt0123 onto them.
    ''' </summary>
    Function setzeLage(ByVal p1 As Array, ByVal p2 As Array, ByVal p3 As Array) As Boolean
        Dim breite As Double = Sqrt((p2(0) - p1(0)) ^ 2 + (p2(1) - p1(1)) ^ 2 + (p2(2) - p1(2)) ^ 2)
        Dim hoehe As Double = Sqrt((p3(0) - p2(0)) ^ 2 + (p3(1) - p2(1)) ^ 2 + (p3(2) - p2(2)) ^ 2)
        If dGleichcad(breite, 0) Or dGleichcad(hoehe, 0) Then
            MsgBox(strMsgBoxPointsEqual, MsgBoxStyle.Exclamation, strMsgBoxError)
            Return False
        End If
        If Not dGleichcad(p1(2), p2(2)) Then
            MsgBox(strMsgBoxBasicEdgeHorizontal, MsgBoxStyle.Exclamation, strMsgBoxError)
            Return False
        End If
        FGroesseH = breite / 1000
        FGroesseV = hoehe / 1000
        Dim M As Array = matrixMult(scaleMatrix(FGroesseH, 1, FGroesseV), rotationMatrix(Atan2(p2(1) - p1(1), p2(0) - p1(0))))
        GlobalMatrix = matrixMult(M, translationMatrix(p1(0), p1(1), p1(2)))
        invGlobalMatrix = MatInv(korrMatrix(GlobalMatrix.Clone()))
        chkGlobalMatrix = True
        Return True
    End Function

    ''' <summary>Size and position of a placed facade: the corners its matrix gives the 1000 square.</summary>
    Function uebernehmeLage(ByVal fassade As NOI_BASIS_MACROPLACEMENT) As Boolean
        Dim pkt0 As Array = New Double(2) {}, pkt1 As Array = New Double(2) {}
        Dim pkt2 As Array = New Double(2) {}, pkt3 As Array = New Double(2) {}
        Dim M As Array = holeNOIMatrix(fassade)
        setzePkt0123(pkt0, pkt1, pkt2, pkt3)
        Return setzeLage(transfPoint(M, pkt0), transfPoint(M, pkt1), transfPoint(M, pkt2))
    End Function

    ''' <summary>The user picks the facade's corners in the host (texts strMsgPunkt1-3); they set its size and position.</summary>
    Sub holePunkte()
        Dim Datei As String = TMPFolder & "xml\punkte.txt"
        rufeCAD("'points','" & Datei & "','" & strMsgPunkt1 & "','" & strMsgPunkt2 & "','" & strMsgPunkt3 & "'")
        Dim zeilen() As String = IO.File.ReadAllLines(Datei)
        cadPunkt1 = leseCADPunkt(zeilen(0))
        cadPunkt2 = leseCADPunkt(zeilen(1))
        cadPunkt3 = leseCADPunkt(zeilen(2))
        setzeLage(cadPunkt1, cadPunkt2, cadPunkt3)
    End Sub

    Function leseCADPunkt(ByVal zeile As String) As Double()
        Return Array.ConvertAll(zeile.Split(" "c), Function(t) Double.Parse(t, Globalization.CultureInfo.InvariantCulture))
    End Function

    ''' <summary>The user selects a placed facade in the host; its size and position are taken over.</summary>
    Sub holeGlobalMatrix()
        Dim fassade As NOI_BASIS_MACROPLACEMENT = sucheFassade(holeCADAuswahl())
        If fassade IsNot Nothing Then uebernehmeLage(fassade)
    End Sub

    ''' <summary>
    ''' Reconstructs a placed facade from its attribute 611, the .fas text createFassade stored in it in
    ''' pieces, and takes over its position.
    ''' </summary>
    Private Sub ButtonRekonstrAusAttr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRekonstrAusAttr.Click
        Dim fassade As NOI_BASIS_MACROPLACEMENT = sucheFassade(holeCADAuswahl())
        Dim AttrText As String = ""
        If fassade Is Nothing Then Exit Sub
        If fassade.NOI_FREEATTRIBUTES_STYLE.NOI_FREEATTRIBUTES_SET.NOI_ATTRIBUTE_STRING_VEC_TYPE IsNot Nothing Then
            For Each attr As NOI_ATTRIBUTE_STRING_VEC_TYPE In fassade.NOI_FREEATTRIBUTES_STYLE.NOI_FREEATTRIBUTES_SET.NOI_ATTRIBUTE_STRING_VEC_TYPE
                If attr.nr = 611 And attr.NOI_STRING_LIST IsNot Nothing Then
                    For Each teil As NOI_STRING In attr.NOI_STRING_LIST.NOI_STRING
                        AttrText = AttrText & teil.value
                    Next
                End If
            Next
        End If
        If AttrText = "" Then
            MsgBox(strMsgBoxNoFacade, MsgBoxStyle.Exclamation, strMsgBoxError)
            Exit Sub
        End If
        schreibTextinDatei(AttrText, TMPFolder & "attribut.fas")
        ladeFassade(TMPFolder & "attribut.fas")
        uebernehmeLage(fassade)
        FTeilungH = FassadeDB.f.TeilungH
        FTeilungV = FassadeDB.f.TeilungV
        ladePanelFassade()
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Reads a placed facade back from the host: its size and position from its own matrix, the grid and
    ''' the element types from its field placements (E_*); the profiles are made again by optimiereDB.
    ''' </summary>
    Private Sub ButtonEinlesenausCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEinlesenausCAD.Click
        Dim fassade As NOI_BASIS_MACROPLACEMENT = sucheFassade(holeCADAuswahl())
        If fassade Is Nothing Then Exit Sub
        If Not uebernehmeLage(fassade) Then Exit Sub
        Dim invM As Array = MatInv(korrMatrix(holeNOIMatrix(fassade)))
        Dim felder As New ArrayList, xs As New ArrayList, ys As New ArrayList
        Dim unbekannt, ausserhalb, i As Integer
        Dim teile() As NOI_BASIS_MACROPLACEMENT = fassade.NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT
        If teile Is Nothing Then teile = New NOI_BASIS_MACROPLACEMENT() {}
        For Each teil As NOI_BASIS_MACROPLACEMENT In teile
            Dim stil As String = teil.NOI_BASIS_MACROPLACEMENT_STYLE.name
            If stil.StartsWith("E_") Then
                ' the field's corners: its matrix applied to its macro's insert point and the 1000 square
                Dim pktE As Punkt3D = holeInsertPoint(stil)
                Dim M As Array = holeNOIMatrix(teil)
                Dim u0 As Array = transfPoint(invM, transfPoint(M, New Double() {pktE.x, pktE.y, pktE.z}))
                Dim u2 As Array = transfPoint(invM, transfPoint(M, New Double() {pktE.x + 1000, pktE.y, pktE.z + 1000}))
                Dim r() As Double = {Round(u0(0) * FGroesseH, 3) / 1000, Round(u0(2) * FGroesseV, 3) / 1000, Round(u2(0) * FGroesseH, 3) / 1000, Round(u2(2) * FGroesseV, 3) / 1000}
                If r(0) < 0 Or r(1) < 0 Or r(2) > FGroesseH + ungenau Or r(3) > FGroesseV + ungenau Then
                    ausserhalb += 1
                Else
                    felder.Add(New Object() {r, stil})
                    If Not xs.Contains(r(0)) Then xs.Add(r(0))
                    If Not xs.Contains(r(2)) Then xs.Add(r(2))
                    If Not ys.Contains(r(1)) Then ys.Add(r(1))
                    If Not ys.Contains(r(3)) Then ys.Add(r(3))
                End If
            ElseIf Not stil.StartsWith("V_") And Not stil.StartsWith("H_") Then
                unbekannt += 1
            End If
        Next
        If unbekannt > 0 Then MsgBox(strMsgBoxUnknownElements1 & vbCrLf & strMsgBoxUnknownElements2, MsgBoxStyle.Exclamation, Me.Text)
        If ausserhalb > 0 Then MsgBox(strMsgBoxnotinFacade, MsgBoxStyle.Exclamation, Me.Text)
        If felder.Count = 0 Then
            MsgBox(strMsgBoxNoPanels, MsgBoxStyle.Exclamation, strMsgBoxError)
            Exit Sub
        End If
        xs.Sort()
        ys.Sort()
        ' the grid as a regular one of that many columns and rows, then each column and row to its size
        FTeilungH = xs.Count - 1
        FTeilungV = ys.Count - 1
        FTlgGroesseRestH = 0
        FTlgGroesseRestV = 0
        RadioButtonHTeilungAE.Checked = True
        RadioButtonVTeilungAE.Checked = True
        drwDB.Clear()
        erzeugeFassade()
        ' as the user would: each column (row) selected and given its width (height), from the left (bottom)
        RadioButtonSpalte.Checked = True
        For i = 0 To FTeilungH - 2
            waehleFeld(xs(i), -1)
            RadioButtonSpalte_Click(Nothing, Nothing)
            TextBoxEGroesseH.Text = CStr(xs(i + 1) - xs(i))
            ButtonApply_Click(Nothing, Nothing)
        Next
        RadioButtonZeile.Checked = True
        For i = 0 To FTeilungV - 2
            waehleFeld(-1, ys(i))
            RadioButtonZeile_Click(Nothing, Nothing)
            TextBoxEGroesseV.Text = CStr(ys(i + 1) - ys(i))
            ButtonApply_Click(Nothing, Nothing)
        Next
        RadioButtonFassade.Checked = True
        For i = 0 To FassadeDB.E.Count - 1
            Dim mx As Double = (FassadeDB.E(i).Pkt(0).x + FassadeDB.E(i).Pkt(2).x) / 2
            Dim my As Double = (FassadeDB.E(i).Pkt(0).y + FassadeDB.E(i).Pkt(2).y) / 2
            For Each feld As Object() In felder
                If mx > feld(0)(0) And mx < feld(0)(2) And my > feld(0)(1) And my < feld(0)(3) Then aendereETyp(i, feld(1))
            Next
        Next
        optimiereDB()
        RadioButtonFassade_Click(Nothing, Nothing)
        Zeichne(FassadeDB)
        ausgabeListe(FassadeDB)
        speichereAktuellenStand(FassadeDB)
        PictureBox1.Refresh()
    End Sub

    ''' <summary>Selects the first field that starts at x (or, with x = -1, at y).</summary>
    Sub waehleFeld(ByVal x As Double, ByVal y As Double)
        Dim i As Integer
        drwAktElements.Clear()
        For i = 0 To FassadeDB.E.Count - 1
            If (x >= 0 And Abs(FassadeDB.E(i).Pkt(0).x - x) < 0.000001) Or (x < 0 And Abs(FassadeDB.E(i).Pkt(0).y - y) < 0.000001) Then
                drwAktElements.Add(i)
                Exit Sub
            End If
        Next
    End Sub
End Class
