' Handles the form's edit-and-apply cycle for the facade model: enabling the input controls for
' column or element editing, applying pending changes, undoing to the previous stored state, and
' redrawing. ButtonApply_Click copies the drawn selection into the elements' aktiv flags and calls
' the facade, row, column or field change routine chosen by the Chk* mode flags and the *geaendert
' change flags. It then stores the result with speichereAktuellenStand. ButtonRueckgaengig_Click
' pulls the prior state back with holeVorigenStand and rebuilds the selection from those same
' aktiv flags. Both reload the panel for the current mode and redraw through Zeichne, while
' UserCall is shared as a guard so handlers here ignore events raised by code.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Vom Windows Form-Designer generierter Code"

#End Region

#Region "El.Verhalten in Sub ..."

#Region "Spaltenebene"

    ''' <summary>
    ''' Sets up the controls for column editing, where only the horizontal axis can be changed.
    ''' Horizontal position and size, left/right fixing and vertical division stay enabled; vertical
    ''' size, top/bottom fixing, file buttons, connections and facade type are disabled.
    ''' </summary>
    Public Sub zeigeButtonsSpalte()
        LabelEPositionH.Enabled = True
        LabelEPositionV.Enabled = False
        NumericUpDownEPositionH.Enabled = True
        NumericUpDownEPositionV.Enabled = False
        LabelEGroesseH.Enabled = True
        LabelEGroesseV.Enabled = False
        TextBoxEGroesseH.Enabled = True
        TextBoxEGroesseV.Enabled = False
        CheckBoxEqualH.Enabled = True
        CheckBoxEqualV.Enabled = False
        ButtonFGroessePick.Enabled = False
        ButtonFGroesseUebernehmen.Enabled = False
        ButtonOpen.Enabled = False
        ButtonResetFassade.Enabled = False
        ButtonSave.Enabled = False
        ButtonEinlesenausCAD.Enabled = False
        ButtonRekonstrAusAttr.Enabled = False

        RadioButtonEFixO.Enabled = False
        RadioButtonEFixU.Enabled = False
        RadioButtonEFixL.Enabled = True
        RadioButtonEFixR.Enabled = True
        LabelETeilungH.Enabled = False
        LabelETeilungV.Enabled = True
        NumericUpDownETeilungH.Enabled = False
        NumericUpDownETeilungV.Enabled = True
        TextBoxTeilungsGroesseH.Enabled = False
        TextBoxTeilungsGroesseV.Enabled = True
        TextBoxTeilungRestH.Enabled = False
        TextBoxTeilungRestV.Enabled = False
        RadioButtonHTeilungAE.Enabled = False
        RadioButtonHTeilungA.Enabled = False
        RadioButtonHTeilungM.Enabled = False
        RadioButtonHTeilungE.Enabled = False
        ' Of the vertical division modes only AE is offered, and it is also selected so the
        ' division mode is always defined at column level.
        RadioButtonVTeilungAE.Enabled = True
        RadioButtonVTeilungA.Enabled = False
        RadioButtonVTeilungM.Enabled = False
        RadioButtonVTeilungE.Enabled = False
        RadioButtonVTeilungAE.Checked = True
        ' Connections cannot be edited for a column, so all four options are unchecked and
        ' Verbindunggeaendert is cleared; otherwise a connection change left from element level
        ' would still be applied on the next Apply.
        RadioButtonEVerbH1.Enabled = False
        RadioButtonEVerbH2.Enabled = False
        RadioButtonEVerbV1.Enabled = False
        RadioButtonEVerbV2.Enabled = False
        RadioButtonEVerbH1.Checked = False
        RadioButtonEVerbH2.Checked = False
        RadioButtonEVerbV1.Checked = False
        RadioButtonEVerbV2.Checked = False
        Verbindunggeaendert = False

        RadioButtonFTypx.Enabled = False
        RadioButtonFTypV.Enabled = False
        RadioButtonFTypVopt.Enabled = False
        RadioButtonFTypH.Enabled = False
        RadioButtonFTypHopt.Enabled = False
        RadioButtonFTypVH.Enabled = False

        ' Multi-field summing is turned off together with its flag, because column editing never
        ' works on a field sum.
        CheckBoxSumme.Enabled = False
        chkSumme = False

        ButtonShowCritical.Enabled = False

    End Sub

#End Region

#Region "Elementebene"

    ''' <summary>
    ''' Sets up the controls for element editing, where both axes are editable. Unlike the column
    ''' setup, connections, all four fix sides and CheckBoxSumme are enabled, and division mode AE
    ''' is selected for both directions.
    ''' </summary>
    Public Sub zeigeButtonsElement()
        LabelEPositionH.Enabled = True
        LabelEPositionV.Enabled = True
        NumericUpDownEPositionH.Enabled = True
        NumericUpDownEPositionV.Enabled = True
        LabelEGroesseH.Enabled = True
        LabelEGroesseV.Enabled = True
        TextBoxEGroesseH.Enabled = True
        TextBoxEGroesseV.Enabled = True
        CheckBoxEqualH.Enabled = True
        CheckBoxEqualV.Enabled = True
        ButtonFGroessePick.Enabled = False
        ButtonFGroesseUebernehmen.Enabled = False
        ButtonOpen.Enabled = False
        ButtonResetFassade.Enabled = False
        ButtonSave.Enabled = False
        ButtonEinlesenausCAD.Enabled = False
        ButtonRekonstrAusAttr.Enabled = False
        RadioButtonEFixO.Enabled = True
        RadioButtonEFixU.Enabled = True
        RadioButtonEFixL.Enabled = True
        RadioButtonEFixR.Enabled = True
        LabelETeilungH.Enabled = True
        LabelETeilungV.Enabled = True
        NumericUpDownETeilungH.Enabled = True
        NumericUpDownETeilungV.Enabled = True
        TextBoxTeilungsGroesseH.Enabled = True
        TextBoxTeilungsGroesseV.Enabled = True
        TextBoxTeilungRestH.Enabled = False
        TextBoxTeilungRestV.Enabled = False
        RadioButtonHTeilungAE.Enabled = True
        RadioButtonHTeilungA.Enabled = False
        RadioButtonHTeilungM.Enabled = False
        RadioButtonHTeilungE.Enabled = False
        RadioButtonVTeilungAE.Enabled = True
        RadioButtonVTeilungA.Enabled = False
        RadioButtonVTeilungM.Enabled = False
        RadioButtonVTeilungE.Enabled = False
        RadioButtonHTeilungAE.Checked = True
        RadioButtonVTeilungAE.Checked = True
        ' The connection options are enabled but their checked state and Verbindunggeaendert are
        ' kept, so a pending connection change survives switching to this level.
        RadioButtonEVerbH1.Enabled = True
        RadioButtonEVerbH2.Enabled = True
        RadioButtonEVerbV1.Enabled = True
        RadioButtonEVerbV2.Enabled = True


        RadioButtonFTypx.Enabled = False
        RadioButtonFTypV.Enabled = False
        RadioButtonFTypVopt.Enabled = False
        RadioButtonFTypH.Enabled = False
        RadioButtonFTypHopt.Enabled = False
        RadioButtonFTypVH.Enabled = False
        ' chkSumme is not reset here, so the sum mode chosen earlier stays in effect.
        CheckBoxSumme.Enabled = True
        ButtonShowCritical.Enabled = False
    End Sub

#End Region

#End Region

#Region "El.Verhalten"

#Region "Checkbox Summe"
    Private Sub CheckBoxSumme_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxSumme.CheckedChanged
        ' Only user clicks update chkSumme. During Apply, UserCall is False, so setting
        ' CheckBoxSumme.Checked from code is ignored here and chkSumme is set directly.
        If UserCall = True Then
            chkSumme = CheckBoxSumme.Checked
            fokus = ButtonOK.Focus

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Restores the previous stored model, rebuilds the selection from its aktiv flags, reloads the
    ''' panel for the active mode, and redraws the model and the output list.
    ''' </summary>
    Private Sub ButtonRueckgaengig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRueckgaengig.Click
        Dim i, element, spalte, zeile, dummy As Integer
        Cursor.Current = waitcursor
        FassadeDB = holeVorigenStand(FassadeDB)
        ' After the previous state is restored, verschmelzePunkte is run on it with False before
        ' anything reads or draws it.
        verschmelzePunkte(FassadeDB, False)
        ' The selection is rebuilt from the restored aktiv flags, because the old index list may
        ' point at elements that no longer exist.
        drwAktElements.Clear()
        For i = 0 To FassadeDB.E.Count - 1 Step 1
            If FassadeDB.E(i).aktiv = True Then
                drwAktElements.Add(i)
            End If
        Next

        ' In field mode the panel depends on the selection size. More than one element shows the
        ' sum panel, exactly one shows that field, and none selects element 0.
        If ChkFeld Then
            If drwAktElements.Count > 1 Then
                chkSumme = True
                CheckBoxSumme.Checked = True
                ladePanelFelder()
            End If
            If drwAktElements.Count = 1 Then
                chkSumme = False
                CheckBoxSumme.Checked = False
                ladePanelFeld(drwAktElements(0))
            End If
            If drwAktElements.Count = 0 Then
                chkSumme = False
                CheckBoxSumme.Checked = False
                dummy = 0
                aktDrwKat(dummy)
                ladePanelFeld(0)
            End If
        End If
        If ChkFassade Then
            chkSumme = False
            CheckBoxSumme.Checked = False
            dummy = 0
            aktDrwKat(dummy)
            ladePanelFassade()
        End If
        If ChkZeile Then
            chkSumme = False
            CheckBoxSumme.Checked = False
            zeile = ZPositionV
            ' The restored model can have fewer rows than before, so the stored row index is
            ' clamped. For example, ZPositionV = 5 with 4 rows gives zeile = 3. The row's first
            ' member then becomes the drawn category.
            If zeile > FassadeDB.Z.Count - 1 Then zeile = FassadeDB.Z.Count - 1
            element = FassadeDB.Z(zeile).member(0)
            dummy = element
            aktDrwKat(dummy)
            ladePanelZeile(zeile)
        End If
        If ChkSpalte Then
            chkSumme = False
            CheckBoxSumme.Checked = False
            spalte = SPositionH
            ' Same clamp for columns: SPositionH beyond the last column falls back to S.Count - 1.
            If spalte > FassadeDB.S.Count - 1 Then spalte = FassadeDB.S.Count - 1
            element = FassadeDB.S(spalte).member(0)
            dummy = element
            aktDrwKat(dummy)
            ladePanelSpalte(spalte)
        End If

        Zeichne(FassadeDB)

        LabelProgress.Text = strProgressTextFertig
        LabelProgress.Refresh()
        ' The file list is emptied before ausgabeListe refills it from the restored model.
        LBFiles.Items.Clear()
        LBFiles.Refresh()
        ausgabeListe(FassadeDB)

        Cursor.Current = normalcursor
        fokus = ButtonOK.Focus
    End Sub

    Private Sub ButtonNeuzeichnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNeuzeichnen.Click
        ' The old Graphics and bitmap are disposed before they are replaced. The new bitmap takes
        ' the PictureBox's current size, so a resized box is drawn at full size.
        oGrafik.Dispose()
        PictureBox1.Image.Dispose()
        PictureBox1.Image = New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height, Imaging.PixelFormat.Format24bppRgb)
        oGrafik = Graphics.FromImage(PictureBox1.Image)
        oGrafik.Clear(Color.White)

        Cursor.Current = waitcursor
        Zeichne(FassadeDB)
        LabelProgress.Text = strProgressTextFertig
        LabelProgress.Refresh()
        Cursor.Current = normalcursor
        fokus = ButtonOK.Focus
    End Sub

    ''' <summary>
    ''' Applies all pending edits, then stores the state so Undo can step back to it. It also
    ''' refreshes selection, panels, drawing, status text and window title.
    ''' </summary>
    Private Sub ButtonApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonApply.Click
        Dim i, j, k As Integer
        Dim keinLoeschen As Boolean
        Dim feld As New Feld
        Dim element, zeile, spalte As Integer
        Dim dummy As New Feld
        Cursor.Current = waitcursor

        ' All aktiv flags are cleared and then set only for drwAktElements, so the change routines
        ' and the stored state see exactly the current selection.
        For i = 0 To FassadeDB.E.Count - 1 Step 1
            FassadeDB.E(i).aktiv = False
        Next
        For i = 0 To drwAktElements.Count - 1 Step 1
            j = drwAktElements(i)
            FassadeDB.E(j).aktiv = True
        Next

        ' The title mark "*" is set in advance and cleared again below if nothing changed. regen
        ' starts False and is read after the change routines. UserCall = False blocks the checkbox
        ' handlers while controls are set from code.
        strsaved = "*"
        regen = False
        UserCall = False
        LBFiles.Items.Clear()
        LBFiles.Refresh()
        LabelProgress.Text = strProgressTextErzeugeFelder
        LabelProgress.Refresh()

        If ChkFassade = True Then
            ' In facade mode each flag group calls its routine on its own, so a size change
            ' together with a type change runs aendereFassade twice. A division change rebuilds
            ' the facade with erzeugeFassade instead.
            If GroesseHgeaendert = True Or GroesseVgeaendert Then
                aendereFassade()
            End If
            If TeilungHgeaendert = True Or TeilungVgeaendert Then
                erzeugeFassade()
            End If
            If FTypgeaendert Then
                aendereFassade()
            End If
            If ETypgeaendert Then
                aendereFassade()
            End If
        End If

        If ChkZeile = True Then
            ' A row takes vertical size, horizontal division or element type changes. A column
            ' takes the opposite axis below.
            If (GroesseVgeaendert = True Or TeilungHgeaendert = True) Or ETypgeaendert Then
                aendernZeilemitListen()

            End If
        End If

        If ChkSpalte = True Then
            If (GroesseHgeaendert = True Or TeilungVgeaendert = True) Or ETypgeaendert Then
                aendernSpaltemitListen()
            End If
        End If

        If ChkFeld = True Then
            ' For a single field any change triggers the edit. For several fields, plain size
            ' changes count only when CheckBoxEqualH or CheckBoxEqualV is checked.
            If drwAktElements.Count = 1 Then
                If (GroesseHgeaendert = True Or GroesseVgeaendert = True Or TeilungVgeaendert = True Or TeilungHgeaendert = True Or _
                   ETypgeaendert = True Or Verbindunggeaendert = True Or ERandgeaendert = True) Then
                    keinLoeschen = False
                    aendereFeldmitListen()
                End If
            End If
            If drwAktElements.Count > 1 Then
                If (CheckBoxEqualH.Checked = True Or CheckBoxEqualV.Checked = True Or TeilungVgeaendert = True _
                Or TeilungHgeaendert = True Or ETypgeaendert = True Or Verbindunggeaendert = True Or ERandgeaendert = True) Then
                    aendereFeldermitListen()
                End If
            End If
        End If

        ' After a type change the selected fields are painted at once with the active brush.
        ' Numbers and dimensions are painted too when CheckBoxFeldNr is checked.
        If ETypgeaendert Then
            For j = 0 To drwAktElements.Count - 1 Step 1
                zeichneFeld(drwAktElements(j), BrAktFeld)
            Next
            If CheckBoxFeldNr.Checked = True Then
                For j = 0 To drwAktElements.Count - 1 Step 1
                    zeichneFeldNr(drwAktElements(j), brakt)
                    zeichneVDim(drwAktElements(j), brakt)
                    zeichneHDim(drwAktElements(j), brakt)
                Next
            End If
        End If

        ' The status text is built from scratch. For example, only GroesseH and TeilungV changed
        ' gives strGroesseH, strTeilungV, then strgeaendert, separated by spaces.
        strProgressTextFertig = ""
        If GroesseHgeaendert = True Or GroesseVgeaendert = True Or TeilungVgeaendert = True _
        Or TeilungHgeaendert = True Or ETypgeaendert = True Or FTypgeaendert = True _
        Or Verbindunggeaendert = True Or ERandgeaendert = True Then

            ' When regen is True the model is optimised before being stored, so the stored state
            ' matches what is redrawn. The selection is then rebuilt from the aktiv flags, since
            ' optimisation can change element indices.
            If regen = True Then
                optimiereDB()
                speichereAktuellenStand(FassadeDB)
                drwAktElements.Clear()
                For i = 0 To FassadeDB.E.Count - 1 Step 1
                    If FassadeDB.E(i).aktiv = True Then
                        drwAktElements.Add(i)
                    End If
                Next
                If ChkFeld Then
                    If drwAktElements.Count > 1 Then
                        chkSumme = True
                        CheckBoxSumme.Checked = True
                        ' Position controls only make sense for one field, so they are disabled
                        ' for a multi-field selection and enabled again for a single one.
                        NumericUpDownEPositionH.Enabled = False
                        NumericUpDownEPositionV.Enabled = False
                        ladePanelFelder()
                    End If
                    If drwAktElements.Count = 1 Then
                        chkSumme = False
                        CheckBoxSumme.Checked = False
                        element = drwAktElements(0)
                        ladePanelFeld(element)
                        NumericUpDownEPositionH.Enabled = True
                        NumericUpDownEPositionV.Enabled = True
                    End If
                    ' Unlike Undo, an empty field selection here only resets the drawn category
                    ' and loads no panel.
                    If drwAktElements.Count = 0 Then
                        chkSumme = False
                        CheckBoxSumme.Checked = False
                        element = 0
                        aktDrwKat(element)
                    End If
                End If
                If ChkFassade Then
                    chkSumme = False
                    CheckBoxSumme.Checked = False
                    element = 0
                    aktDrwKat(element)
                End If
                If ChkZeile Then
                    chkSumme = False
                    CheckBoxSumme.Checked = False
                    zeile = ZPositionV
                    ' The row or column index is clamped as in Undo, because the change routines
                    ' may have reduced the number of rows or columns.
                    If zeile > FassadeDB.Z.Count - 1 Then zeile = FassadeDB.Z.Count - 1
                    i = FassadeDB.Z(zeile).member(0)
                    element = i
                    aktDrwKat(element)
                End If
                If ChkSpalte Then
                    chkSumme = False
                    CheckBoxSumme.Checked = False
                    spalte = SPositionH
                    If spalte > FassadeDB.S.Count - 1 Then spalte = FassadeDB.S.Count - 1
                    i = FassadeDB.S(spalte).member(0)
                    element = i
                    aktDrwKat(element)
                End If
                Zeichne(FassadeDB)
            Else
                ' Without regen, the state is still stored so Undo has a step for this Apply.
                speichereAktuellenStand(FassadeDB)
            End If

            ausgabeListe(FassadeDB)

            If GroesseHgeaendert Then
                strProgressTextFertig &= strGroesseH & " "
            End If
            If GroesseVgeaendert Then
                strProgressTextFertig &= strGroesseV & " "
            End If
            If TeilungHgeaendert = True Then
                strProgressTextFertig &= strTeilungH & " "
            End If
            If TeilungVgeaendert = True Then
                strProgressTextFertig &= strTeilungV & " "
            End If
            If Verbindunggeaendert = True Then
                strProgressTextFertig &= strVerbindung & " "
            End If
            If FTypgeaendert = True Then
                strProgressTextFertig &= strFassadenTyp & " "
            End If
            If ETypgeaendert = True Then
                strProgressTextFertig &= strElementTyp & " "
            End If
            If ERandgeaendert = True Then
                strProgressTextFertig &= strElementRand & " "
            End If
        Else
            ' Nothing changed, so the unsaved mark is removed again before the title is rebuilt.
            strProgressTextFertig &= strNichts & " "
            strsaved = ""
        End If
        strProgressTextFertig &= strgeaendert
        LabelProgress.Text = strProgressTextFertig
        LabelProgress.Refresh()

        Me.Text = (strReadResX("FormText") & " - " & Dateiname & " " & strsaved)
        ' All change flags and regen are reset so the next Apply only reacts to new edits.
        ' UserCall is restored last so later user events are handled again.
        GroesseHgeaendert = False
        GroesseVgeaendert = False
        TeilungHgeaendert = False
        TeilungVgeaendert = False
        Verbindunggeaendert = False
        ETypgeaendert = False
        FTypgeaendert = False
        ERandgeaendert = False
        regen = False
        UserCall = True
        fokus = ButtonOK.Focus

        Cursor.Current = normalcursor
        PictureBox1.Refresh()
        Me.Drawing = True
    End Sub

    ''' <summary>
    ''' Redraws the model when this option is toggled by the user. UserCall is lowered during the
    ''' redraw so events raised meanwhile are ignored, then restored.
    ''' </summary>
    Private Sub RadioButtonkV_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonkV.CheckedChanged
        If UserCall Then
            UserCall = False
            Cursor.Current = waitcursor
            Zeichne(FassadeDB)
            LabelProgress.Text = strProgressTextFertig
            LabelProgress.Refresh()
            Cursor.Current = normalcursor
            UserCall = True
            fokus = ButtonOK.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Toggling field numbers redraws the whole model with the same UserCall guard, since Zeichne
    ''' reads CheckBoxFeldNr.
    ''' </summary>
    Private Sub CheckBoxDrwNr_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBoxFeldNr.CheckedChanged
        If UserCall Then
            UserCall = False
            Cursor.Current = waitcursor
            Zeichne(FassadeDB)
            LabelProgress.Text = strProgressTextFertig
            LabelProgress.Refresh()
            Cursor.Current = normalcursor
            UserCall = True
            fokus = ButtonOK.Focus()
        End If
    End Sub
#End Region

End Class
