' Handles the facade editor form's buttons and its selection-mode radio buttons. Loading a facade,
' whether a file the user picks or standard.fas from RESFolder, goes through ladeFassade, can
' write the size held before loading back through ButtonApply_Click, copies the division counts
' from FassadeDB.f and rebuilds the panel. The facade, row, column and field radio buttons rebuild
' drwAktElements from the previous selection and FassadeDB, call the matching zeigeButtons routine
' and panel loader, and redraw PictureBox1. UserCall is cleared while panels are refilled by code
' and set back afterwards. OK saves temp.fas, runs createFassade and closes only when lsRet is
' still False afterwards.
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    Private Sub ButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpen.Click
        Dim gewaehlteDatei As String
        Dim GroesseH As Double
        ' The current sizes are captured before ladeFassade runs, so they can be put back into the
        ' size text boxes after loading.
        Dim GroesseV As Double = FGroesseV
        GroesseH = FGroesseH
        If OpenFileDialogXML.ShowDialog() = Windows.Forms.DialogResult.OK Then
            gewaehlteDatei = OpenFileDialogXML.FileName
            Cursor.Current = waitcursor
            ladeFassade(gewaehlteDatei)
            ' With chkGlobalMatrix set, the captured sizes go into the text boxes, both changed
            ' flags are raised and ButtonApply_Click is called directly with Nothing arguments, so
            ' the loaded layout is applied at the size held before loading.
            If chkGlobalMatrix Then
                TextBoxEGroesseH.Text = GroesseH
                TextBoxEGroesseV.Text = GroesseV
                GroesseHgeaendert = True
                GroesseVgeaendert = True
                ButtonApply_Click(Nothing, Nothing)
            End If
            ' Division counts are taken from the loaded facade record before the panel reload, and
            ' the division sizes below are computed from them.
            FTeilungH = FassadeDB.f.TeilungH
            FTeilungV = FassadeDB.f.TeilungV
            ladePanelFassade()
            ' The text boxes show the size of one division; for example, FGroesseH 3000 with
            ' FTeilungH 4 gives 750.
            TextBoxTeilungsGroesseH.Text = FGroesseH / FTeilungH
            TextBoxTeilungsGroesseV.Text = FGroesseV / FTeilungV
            ' After a load, both division modes are reset to the AE option.
            RadioButtonHTeilungAE.Checked = True
            RadioButtonVTeilungAE.Checked = True
            Cursor.Current = normalcursor
            fokus = ButtonOK.Focus()
            PictureBox1.Refresh()
            ' Drawing is raised only when a file was chosen; cancelling the dialog changes no
            ' state.
            Drawing = True
        End If
    End Sub

    Private Sub ButtonResetFassade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetFassade.Click
        ' Resetting reloads standard.fas from RESFolder; if that file does not exist, nothing is
        ' loaded and only the focus moves.
        Dim temppath As String = RESFolder & "standard.fas"
        Dim info As New IO.FileInfo(temppath)
        Dim GroesseH As Double
        Dim GroesseV As Double = FGroesseV
        GroesseH = FGroesseH

        If info.Exists Then
            ladeFassade(temppath)
            If chkGlobalMatrix Then
                TextBoxEGroesseH.Text = GroesseH
                TextBoxEGroesseV.Text = GroesseV
                GroesseHgeaendert = True
                GroesseVgeaendert = True
                ButtonApply_Click(Nothing, Nothing)
            End If
            FTeilungH = FassadeDB.f.TeilungH
            FTeilungV = FassadeDB.f.TeilungV
            ladePanelFassade()
            TextBoxTeilungsGroesseH.Text = FGroesseH / FTeilungH
            TextBoxTeilungsGroesseV.Text = FGroesseV / FTeilungV
            RadioButtonHTeilungAE.Checked = True
            RadioButtonVTeilungAE.Checked = True
            ' After a reset the document counts as new and unsaved: no path, the name strUnbenannt
            ' plus .fas, and a "*" marker in the title, which is built from the FormText resource,
            ' the name and the marker.
            DateiPath = ""
            Dateiname = strUnbenannt & ".fas"
            strsaved = "*"
            Me.Text = strReadResX("FormText") & " - " & Dateiname & " " & strsaved
        End If
        fokus = ButtonOK.Focus()
    End Sub

    Private Sub ButtonFGroesseUebernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFGroesseUebernehmen.Click
        ' The form is hidden while holeGlobalMatrix runs and shown again afterwards; the FGroesseH
        ' and FGroesseV values present after that call are pushed to the text boxes and applied.
        ' Unlike the load paths, the changed flags are not raised here.
        Me.Visible = False
        holeGlobalMatrix()

        TextBoxEGroesseH.Text = FGroesseH
        TextBoxEGroesseV.Text = FGroesseV
        ButtonApply_Click(Nothing, Nothing)
        Me.Visible = True
        fokus = ButtonOK.Focus()
    End Sub

    Private Sub ButtonFGroessePick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFGroessePick.Click
        ' Follows the same pattern as ButtonFGroesseUebernehmen_Click but calls holePunkte. It
        ' also sets chkGlobalMatrix, so later opens and resets write the current size back onto
        ' the loaded facade.
        Me.Visible = False
        holePunkte()

        chkGlobalMatrix = True

        TextBoxEGroesseH.Text = FGroesseH
        TextBoxEGroesseV.Text = FGroesseV
        ButtonApply_Click(Nothing, Nothing)
        Me.Visible = True
        fokus = ButtonOK.Focus()
    End Sub

#Region "internet link"
    Private Sub ButtonInternetShop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInternetShop.Click
        ' Process.Start hands the string to the shell, which opens it with the default handler for
        ' its kind.
        System.Diagnostics.Process.Start(strLinkShop)
        fokus = ButtonOK.Focus()
    End Sub

    Private Sub VisualStyleLinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles VisualStyleLinkLabel1.LinkClicked
        ' The label is marked as visited before the link is opened.
        VisualStyleLinkLabel1.LinkVisited = True
        System.Diagnostics.Process.Start(strlink)
        fokus = ButtonOK.Focus()
    End Sub
#End Region

    Private Sub ButtonAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbbrechen.Click
        ' Yes saves through MenuItemSave1_Click and then closes, No closes without saving, and
        ' Cancel leaves the form open.
        Select Case MsgBox(strMsgBoxSave, _
                 MsgBoxStyle.YesNoCancel, Me.Text)
            Case MsgBoxResult.Yes
                MenuItemSave1_Click(Nothing, Nothing)
            Case MsgBoxResult.No
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select
        Close()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' checkDormerioState sets ComFehler and check_working_modus sets workingModeError, so each
        ' check must run before its flag is tested.
        checkDormerioState()
        If ComFehler = False Then
            check_working_modus()
            If workingModeError = False Then
                If b_additionalMessagesIsEnabled Then
                End If
                Dim lastFasState As String
                Dim lastFcgState As String
                Dim lsRet As Boolean = False
                ' The current state is written to temp.fas before createFassade runs.
                speichereFassade(TMPFolder & "temp.fas")
                ' lsRet starts as False; the form closes only if it is still False after
                ' createFassade.
                createFassade(lsRet)
                If lsRet = False Then
                    ' With SaveLastState set, the facade and configuration are also saved as
                    ' previous.fas and previous.fcg in TMPFolder before closing.
                    If SaveLastState Then
                        lastFasState = TMPFolder & "previous.fas"
                        lastFcgState = TMPFolder & "previous.fcg"
                        speichereFassade(lastFasState)
                        speichereConfig(lastFcgState)
                    End If
                    Close()

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each CheckedChanged handler mirrors its radio button into the matching Chk flag, so the
    ''' flags follow changes made by the user and by code alike.
    ''' </summary>
    Private Sub RadioButtonFassade_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFassade.CheckedChanged
        ChkFassade = RadioButtonFassade.Checked
    End Sub

    Private Sub RadioButtonZeile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonZeile.CheckedChanged
        ChkZeile = RadioButtonZeile.Checked
    End Sub

    Private Sub RadioButtonSpalte_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSpalte.CheckedChanged
        ChkSpalte = RadioButtonSpalte.Checked
    End Sub

    Private Sub RadioButtonFeld_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFeld.CheckedChanged
        ChkFeld = RadioButtonFeld.Checked
    End Sub

    Private Sub RadioButtonFassade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFassade.Click
        Dim tempdraw As ArrayList = New ArrayList()
        Dim element As Integer
        Dim temp As Integer

        ' The previous selection is copied into tempdraw first, because drwAktElements is cleared
        ' below and redrawAktElements receives the old list.
        For temp = 0 To drwAktElements.Count - 1
            element = drwAktElements.Item(temp)
            tempdraw.Add(element)
        Next
        ' UserCall is False while the facade panel is reloaded by code and is set back to True
        ' right after.
        UserCall = False
        zeigeButtonsFassade()
        CheckBoxSumme.Checked = False
        chkSumme = False
        ladePanelFassade()
        UserCall = True
        ' In facade mode drwAktElements is left empty; only the old selection is passed to
        ' redrawAktElements.
        drwAktElements.Clear()
        redrawAktElements(tempdraw)
        PictureBox1.Refresh()
        fokus = ButtonOK.Focus()

    End Sub

    Private Sub RadioButtonZeile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonZeile.Click
        Dim tempdraw As ArrayList = New ArrayList()
        Dim temp As Integer
        Dim iteration As Integer
        Dim element As Integer
        Dim item As Integer
        Dim obja As Object

        For temp = 0 To drwAktElements.Count - 1
            element = drwAktElements.Item(temp)
            tempdraw.Add(element)
        Next
        zeigeButtonsZeile()
        CheckBoxSumme.Checked = False
        chkSumme = False
        ' The row is located from the first selected element, or from element 0 when nothing is
        ' selected.
        If drwAktElements.Count = 0 Then
            element = 0
        Else
            element = drwAktElements.Item(0)
        End If

        drwAktElements.Clear()
        ' The nested search scans each row's member list, and GoTo leaves both loops with temp
        ' holding the index of the first row that contains the element. For example, if element 7
        ' is a member of row 2, item becomes 2 and the selection is replaced by every member of
        ' row 2.
        For temp = 0 To FassadeDB.Z.Count - 1
            For iteration = 0 To FassadeDB.Z(temp).member.count - 1
                obja = FassadeDB.Z(temp).member.item(iteration)
                If obja = element Then GoTo gefunden
            Next
        Next
gefunden:
        item = temp
        ' The new selection is the whole row, in member order.
        For iteration = 0 To FassadeDB.Z(item).member.count - 1
            obja = FassadeDB.Z(item).member.item(iteration)
            element = obja
            drwAktElements.Add(element)
        Next
        UserCall = False
        ladePanelZeile(item)
        UserCall = True
        redrawAktElements(tempdraw)
        fokus = ButtonOK.Focus()
        PictureBox1.Refresh()
    End Sub

    Private Sub RadioButtonSpalte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSpalte.Click
        Dim tempdraw As ArrayList = New ArrayList()
        Dim temp As Integer
        Dim iteration As Integer
        Dim element As Integer
        Dim item As Integer
        Dim obja As Object

        For temp = 0 To drwAktElements.Count - 1
            element = drwAktElements.Item(temp)
            tempdraw.Add(element)
        Next
        zeigeButtonsSpalte()
        CheckBoxSumme.Checked = False
        chkSumme = False
        If drwAktElements.Count = 0 Then
            element = 0
        Else
            element = drwAktElements.Item(0)
        End If

        drwAktElements.Clear()
        ' This is the same search as in RadioButtonZeile_Click but over the columns in
        ' FassadeDB.S, so the selection becomes the whole column containing the first selected
        ' element.
        For temp = 0 To FassadeDB.S.Count - 1
            For iteration = 0 To FassadeDB.S(temp).member.count - 1
                obja = FassadeDB.S(temp).member.item(iteration)
                If obja = element Then GoTo gefunden
            Next
        Next
gefunden:
        item = temp
        For iteration = 0 To FassadeDB.S(item).member.count - 1
            obja = FassadeDB.S(item).member.item(iteration)
            element = obja
            drwAktElements.Add(element)
        Next
        UserCall = False
        ladePanelSpalte(item)
        UserCall = True
        redrawAktElements(tempdraw)
        fokus = ButtonOK.Focus()
        PictureBox1.Refresh()
    End Sub

    Private Sub RadioButtonFeld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFeld.Click
        Dim tempdraw As ArrayList
        Dim index As Integer
        Dim einzelelement As Feld
        Dim element As Integer
        einzelelement = New Feld
        Dim temp As Integer
        tempdraw = New ArrayList()
        For temp = 0 To drwAktElements.Count - 1
            index = drwAktElements.Item(temp)
            tempdraw.Add(index)
        Next
        zeigeButtonsElement()
        element = 0
        CheckBoxSumme.Checked = False
        chkSumme = False
        ' Field mode narrows the selection to one element: the first previously selected one, or 0
        ' if there was none.
        If drwAktElements.Count = 0 Then
            element = 0
        Else
            element = drwAktElements.Item(0)
        End If
        drwAktElements.Clear()
        drwAktElements.Add(element)
        element = drwAktElements.Item(0)
        UserCall = False
        ladePanelFeld(element)
        ' The position up-downs are enabled after ladePanelFeld, while UserCall is still False.
        NumericUpDownEPositionH.Enabled = True
        NumericUpDownEPositionV.Enabled = True
        UserCall = True
        redrawAktElements(tempdraw)
        fokus = ButtonOK.Focus()
        PictureBox1.Refresh()
    End Sub

    Sub zeigeButtonsFassade()
        ' Facade mode enables the whole-facade controls (size, file buttons, both divisions,
        ' facade type) and disables the per-element ones: the equal-size boxes, the fix options
        ' and the connection options.
        LabelEPositionH.Enabled = True
        LabelEPositionV.Enabled = True
        NumericUpDownEPositionH.Enabled = True
        NumericUpDownEPositionV.Enabled = True

        LabelEGroesseH.Enabled = True
        LabelEGroesseV.Enabled = True
        TextBoxEGroesseH.Enabled = True
        TextBoxEGroesseV.Enabled = True
        CheckBoxEqualH.Enabled = False
        CheckBoxEqualV.Enabled = False
        ButtonFGroessePick.Enabled = True
        ButtonFGroesseUebernehmen.Enabled = True
        ButtonOpen.Enabled = True
        ButtonResetFassade.Enabled = True
        ButtonSave.Enabled = True
        ButtonEinlesenausCAD.Enabled = True
        ButtonRekonstrAusAttr.Enabled = True

        RadioButtonEFixO.Enabled = False
        RadioButtonEFixU.Enabled = False
        RadioButtonEFixL.Enabled = False
        RadioButtonEFixR.Enabled = False

        GroupBoxETeilung.Enabled = True
        LabelETeilungH.Enabled = True
        LabelETeilungV.Enabled = True
        NumericUpDownETeilungH.Enabled = True
        NumericUpDownETeilungV.Enabled = True
        TextBoxTeilungsGroesseH.Enabled = True
        TextBoxTeilungsGroesseV.Enabled = True
        TextBoxTeilungRestH.Enabled = True
        TextBoxTeilungRestV.Enabled = True
        ' With no horizontal remainder only the AE option is offered; otherwise A, M and E are
        ' enabled and A is selected. The vertical block below follows the same rule.
        If FTlgGroesseRestH = 0 Then
            RadioButtonHTeilungAE.Enabled = True
            RadioButtonHTeilungA.Enabled = False
            RadioButtonHTeilungM.Enabled = False
            RadioButtonHTeilungE.Enabled = False
        Else
            RadioButtonHTeilungA.Enabled = True
            RadioButtonHTeilungM.Enabled = True
            RadioButtonHTeilungE.Enabled = True
            RadioButtonHTeilungA.Checked = True
        End If
        If FTlgGroesseRestV = 0 Then
            RadioButtonVTeilungAE.Enabled = True
            RadioButtonVTeilungA.Enabled = False
            RadioButtonVTeilungM.Enabled = False
            RadioButtonVTeilungE.Enabled = False
        Else
            RadioButtonVTeilungA.Enabled = True
            RadioButtonVTeilungM.Enabled = True
            RadioButtonVTeilungE.Enabled = True
            RadioButtonVTeilungA.Checked = True
        End If

        ' The connection options are disabled and unchecked, and Verbindunggeaendert is cleared,
        ' so no connection change stays marked across the mode switch.
        RadioButtonEVerbH1.Enabled = False
        RadioButtonEVerbH2.Enabled = False
        RadioButtonEVerbV1.Enabled = False
        RadioButtonEVerbV2.Enabled = False
        RadioButtonEVerbH1.Checked = False
        RadioButtonEVerbH2.Checked = False
        RadioButtonEVerbV1.Checked = False
        RadioButtonEVerbV2.Checked = False
        Verbindunggeaendert = False

        GroupBoxFTyp.Enabled = True
        RadioButtonFTypx.Enabled = True
        RadioButtonFTypV.Enabled = True
        RadioButtonFTypVopt.Enabled = True
        RadioButtonFTypH.Enabled = True
        RadioButtonFTypHopt.Enabled = True
        RadioButtonFTypVH.Enabled = True

        ' The sum box is disabled and chkSumme is cleared in this mode.
        CheckBoxSumme.Enabled = False
        chkSumme = False

        ButtonShowCritical.Enabled = True
    End Sub

    Sub zeigeButtonsZeile()
        ' Row mode leaves only the vertical position and size editable, disables the file and pick
        ' buttons, and allows only the top and bottom fix options.
        LabelEPositionH.Enabled = False
        LabelEPositionV.Enabled = True
        NumericUpDownEPositionH.Enabled = False
        NumericUpDownEPositionV.Enabled = True
        LabelEGroesseH.Enabled = False
        LabelEGroesseV.Enabled = True
        TextBoxEGroesseH.Enabled = False
        TextBoxEGroesseV.Enabled = True
        CheckBoxEqualH.Enabled = False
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
        RadioButtonEFixL.Enabled = False
        RadioButtonEFixR.Enabled = False

        ' In a row only the horizontal division is editable; it is forced to the AE option and
        ' both remainder boxes are disabled.
        LabelETeilungH.Enabled = True
        LabelETeilungV.Enabled = False
        NumericUpDownETeilungH.Enabled = True
        NumericUpDownETeilungV.Enabled = False
        TextBoxTeilungsGroesseH.Enabled = True
        TextBoxTeilungsGroesseV.Enabled = False
        TextBoxTeilungRestH.Enabled = False
        TextBoxTeilungRestV.Enabled = False
        RadioButtonHTeilungAE.Enabled = True
        RadioButtonHTeilungA.Enabled = False
        RadioButtonHTeilungM.Enabled = False
        RadioButtonHTeilungE.Enabled = False
        RadioButtonVTeilungAE.Enabled = False
        RadioButtonVTeilungA.Enabled = False
        RadioButtonVTeilungM.Enabled = False
        RadioButtonVTeilungE.Enabled = False
        RadioButtonHTeilungAE.Checked = True

        RadioButtonEVerbH1.Enabled = False
        RadioButtonEVerbH2.Enabled = False
        RadioButtonEVerbV1.Enabled = False
        RadioButtonEVerbV2.Enabled = False
        RadioButtonEVerbH1.Checked = False
        RadioButtonEVerbH2.Checked = False
        RadioButtonEVerbV1.Checked = False
        RadioButtonEVerbV2.Checked = False
        Verbindunggeaendert = False

        ' The facade type buttons are disabled one by one; the Enabled state of GroupBoxFTyp
        ' itself is not changed here.
        RadioButtonFTypx.Enabled = False
        RadioButtonFTypV.Enabled = False
        RadioButtonFTypVopt.Enabled = False
        RadioButtonFTypH.Enabled = False
        RadioButtonFTypHopt.Enabled = False
        RadioButtonFTypVH.Enabled = False

        CheckBoxSumme.Enabled = False
        chkSumme = False

        ' ButtonShowCritical is disabled in row mode.
        ButtonShowCritical.Enabled = False
    End Sub

End Class
