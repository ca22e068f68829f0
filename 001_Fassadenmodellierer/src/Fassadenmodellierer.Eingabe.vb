' Handles the input controls of the facade-modelling form: overall size, division count, part
' size, remainder and remainder placement for both axes, plus fix sides, connection choices, field
' types and element types. Each handler copies a control value into form fields, with the
' ChkFassade, ChkZeile, ChkSpalte and ChkFeld flags choosing which level's fields receive it, and
' raises a matching ...geaendert flag. Most handlers clear the shared UserCall guard while they
' write into other controls, so the change events those writes raise return at once instead of
' recalculating again. At facade level the count, part size and remainder handlers keep size =
' count × part size + remainder, with the remainder counted twice in middle placement M.
Imports Microsoft.Win32
Imports System.Math
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Eingabe "

#Region " Eingabe Masse Höhe "


    ''' <summary>
    ''' Takes the typed vertical size. At facade level it also recomputes the vertical part size
    ''' from the current count and remainder; at row and field level it only stores the value. Text
    ''' that NumFilter reduces to an empty string leaves the stored sizes unchanged.
    ''' </summary>
    Private Sub TextBoxEGroesseV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEGroesseV.TextChanged
        ' UserCall stays False for the whole body, so the Text writes below raise change events
        ' that return at once instead of re-entering the recalculation.
        If UserCall Then
            UserCall = False
            If ChkFassade Then
                If NumFilter(TextBoxEGroesseV.Text) <> "" Then
                    FGroesseV = NumFilter(TextBoxEGroesseV.Text)
                    ' A zero size leaves no room for a remainder, so the vertical remainder and
                    ' its text box are reset to 0 before the part size is derived.
                    If FGroesseV = 0 Then
                        FTlgGroesseRestV = 0
                        TextBoxTeilungRestV.Text = 0
                    End If
                    ' Pushes the stored count back into the spinner text so the display matches
                    ' FTeilungV, while the cleared guard keeps its ValueChanged handler idle.
                    NumericUpDownETeilungV.Text = FTeilungV
                    ' Middle placement M puts the remainder at both ends, so it is subtracted
                    ' twice. Example: size 1000, remainder 100, count 4 gives (1000 − 200) / 4 =
                    ' 200 in M and (1000 − 100) / 4 = 225 otherwise.
                    If RadioButtonVTeilungM.Checked = True Then FTlgGroesseV = (FGroesseV - 2 * FTlgGroesseRestV) / FTeilungV Else FTlgGroesseV = (FGroesseV - FTlgGroesseRestV) / FTeilungV
                    TextBoxTeilungsGroesseV.Text = FTlgGroesseV
                End If
            End If
            ' At row level only ZGroesseV is updated; part size and remainder belong to the facade
            ' level and are left as they are.
            If ChkZeile Then
                If NumFilter(TextBoxEGroesseV.Text) <> "" Then
                    ZGroesseV = NumFilter(TextBoxEGroesseV.Text)
                End If
            End If
            If ChkFeld Then
                If NumFilter(TextBoxEGroesseV.Text) <> "" Then
                    EGroesseV = NumFilter(TextBoxEGroesseV.Text)
                End If
            End If
            ' Set even when NumFilter yielded nothing, so any edit of the box counts as a change.
            GroesseVgeaendert = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' The horizontal size box can be edited only while this box is ticked.
    ''' </summary>
    Private Sub CheckBoxEqualH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEqualH.CheckedChanged
        If CheckBoxEqualH.Checked = True Then
            TextBoxEGroesseH.Enabled = True
        End If
        If CheckBoxEqualH.Checked = False Then
            TextBoxEGroesseH.Enabled = False
        End If
        ' Calls Focus on ButtonOK, which moves the input focus to the OK button, and stores in
        ' fokus whether that call reported success.
        fokus = ButtonOK.Focus = True
    End Sub
    Private Sub CheckBoxEqualV_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEqualV.CheckedChanged
        If CheckBoxEqualV.Checked = True Then
            TextBoxEGroesseV.Enabled = True
        End If
        If CheckBoxEqualV.Checked = False Then
            TextBoxEGroesseV.Enabled = False
        End If
        fokus = ButtonOK.Focus = True
    End Sub

    ''' <summary>
    ''' Copies the left-fix radio state into SFix.L at column level and EFix.L at field level; both
    ''' are written when both flags are set. The fix handlers are not guarded by UserCall, so
    ''' changes made by code also reach SFix and EFix.
    ''' </summary>
    Private Sub RadioButtonEFixL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEFixL.CheckedChanged
        If ChkSpalte Then SFix.L = RadioButtonEFixL.Checked
        If ChkFeld Then EFix.L = RadioButtonEFixL.Checked
        fokus = ButtonOK.Focus = True
    End Sub
    ''' <summary>
    ''' Right-side counterpart, writing SFix.R and EFix.R.
    ''' </summary>
    Private Sub RadioButtonEFixR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEFixR.CheckedChanged
        If ChkSpalte Then SFix.R = RadioButtonEFixR.Checked
        If ChkFeld Then EFix.R = RadioButtonEFixR.Checked
        fokus = ButtonOK.Focus = True
    End Sub
    ''' <summary>
    ''' The top fix goes to ZFix.O at row level and EFix.O at field level; for top and bottom it is
    ''' rows, not columns, that carry the fix.
    ''' </summary>
    Private Sub RadioButtonEFixO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEFixO.CheckedChanged
        If ChkZeile Then ZFix.O = RadioButtonEFixO.Checked
        If ChkFeld Then EFix.O = RadioButtonEFixO.Checked
        fokus = ButtonOK.Focus = True
    End Sub
    ''' <summary>
    ''' Bottom-side counterpart, writing ZFix.U and EFix.U.
    ''' </summary>
    Private Sub RadioButtonEFixU_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEFixU.CheckedChanged
        If ChkZeile Then ZFix.U = RadioButtonEFixU.Checked
        If ChkFeld Then EFix.U = RadioButtonEFixU.Checked
        fokus = ButtonOK.Focus = True
    End Sub
    ''' <summary>
    ''' Stores the radio state in EVerbH1 and marks the connection settings as changed.
    ''' CheckedChanged is raised on unchecking too, so EVerbH1 follows the radio in both directions.
    ''' Changes made by code while UserCall is False are ignored.
    ''' </summary>
    Private Sub RadioButtonEVerbH1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEVerbH1.CheckedChanged
        If UserCall Then
            UserCall = False
            EVerbH1 = RadioButtonEVerbH1.Checked
            Verbindunggeaendert = True
            UserCall = True
            fokus = ButtonOK.Focus = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for EVerbH2.
    ''' </summary>
    Private Sub RadioButtonEVerbH2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEVerbH2.CheckedChanged
        If UserCall Then
            UserCall = False
            EVerbH2 = RadioButtonEVerbH2.Checked
            Verbindunggeaendert = True
            UserCall = True
            fokus = ButtonOK.Focus = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for EVerbV1.
    ''' </summary>
    Private Sub RadioButtonEVerbV1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEVerbV1.CheckedChanged
        If UserCall Then
            UserCall = False
            EVerbV1 = RadioButtonEVerbV1.Checked
            Verbindunggeaendert = True
            UserCall = True
            fokus = ButtonOK.Focus = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for EVerbV2.
    ''' </summary>
    Private Sub RadioButtonEVerbV2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEVerbV2.CheckedChanged
        If UserCall Then
            UserCall = False
            EVerbV2 = RadioButtonEVerbV2.Checked
            Verbindunggeaendert = True
            UserCall = True
            fokus = ButtonOK.Focus = True
        End If
    End Sub
#End Region

#Region " Eingabe Teilung Horizontal "

    ''' <summary>
    ''' Takes a new horizontal division count. At facade level the part size is recomputed,
    ''' deducting the remainder twice in M placement and once otherwise. At row level the count is
    ''' only stored in ZTeilungH.
    ''' </summary>
    Private Sub NumericUpDownETeilungH_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownETeilungH.ValueChanged
        If UserCall Then
            UserCall = False
            If ChkFassade Then
                FTeilungH = NumericUpDownETeilungH.Value
                If RadioButtonHTeilungM.Checked = True Then FTlgGroesseH = (FGroesseH - 2 * FTlgGroesseRestH) / FTeilungH Else FTlgGroesseH = (FGroesseH - FTlgGroesseRestH) / FTeilungH
                TextBoxTeilungsGroesseH.Text = FTlgGroesseH
            End If
            If ChkZeile Then
                ZTeilungH = NumericUpDownETeilungH.Value
            End If
            If ChkFeld Then
                EteilungH = NumericUpDownETeilungH.Value
                ' At field level there is no remainder, so the field size is split evenly:
                ' EGroesseH 1200 over 3 shows 400.
                TextBoxTeilungsGroesseH.Text = EGroesseH / EteilungH
            End If
            TeilungHgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Works backwards from a typed horizontal part size at facade level. It derives how many whole
    ''' parts fit into FGroesseH and what is left over, sets the placement radios, then writes
    ''' remainder and count back to their controls.
    ''' </summary>
    Private Sub TextBoxTeilungsGroesseH_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTeilungsGroesseH.TextChanged
        If UserCall Then
            UserCall = False
            If ChkFassade Then
                If NumFilter(TextBoxTeilungsGroesseH.Text) <> "" Then
                    ' A part size not smaller than the whole facade is rejected, and the box is
                    ' reset to the last accepted FTlgGroesseH.
                    If CDbl(NumFilter(TextBoxTeilungsGroesseH.Text)) < FGroesseH Then
                        FTlgGroesseH = NumFilter(TextBoxTeilungsGroesseH.Text)
                        TextBoxTeilungsGroesseH.Refresh()
                    Else
                        TextBoxTeilungsGroesseH.Text = FTlgGroesseH
                    End If
                End If
                ' A zero or negative part size gives no usable count, so the derivation runs only
                ' for positive values.
                If FTlgGroesseH > 0 Then
                    ' If the stored quotient rounds up, count × part size exceeds the total, and
                    ' the next line lowers the count by one so the remainder cannot go negative.
                    ' Example: size 1000, part 280 gives 3.57; a count of 4 would need 1120, so 3
                    ' is kept with remainder 160.
                    FTeilungH = FGroesseH / FTlgGroesseH
                    If FGroesseH - FTeilungH * FTlgGroesseH < 0 Then FTeilungH = FTeilungH - 1
                    FTlgGroesseRestH = FGroesseH - FTeilungH * FTlgGroesseH
                    ' A remainder below the tolerance ungenau counts as an exact fit: it becomes
                    ' 0, AE is checked and A, M and E are disabled. tmpTlgH is left untouched, so
                    ' the earlier placement comes back once a remainder reappears.
                    If FTlgGroesseRestH < ungenau Then
                        FTlgGroesseRestH = 0
                        RadioButtonHTeilungAE.Checked = True
                        RadioButtonHTeilungA.Enabled = False
                        RadioButtonHTeilungM.Enabled = False
                        RadioButtonHTeilungE.Enabled = False
                    Else
                        RadioButtonHTeilungA.Enabled = True
                        RadioButtonHTeilungM.Enabled = True
                        RadioButtonHTeilungE.Enabled = True
                        ' The remembered placement in tmpTlgH picks the radio to check. A and E
                        ' keep the whole remainder at one end, while M splits it: size 1000 with 3
                        ' parts of 300 gives 100 for A or E and 50 for M.
                        If tmpTlgH = "A" Then RadioButtonHTeilungA.Checked = True : FTlgGroesseRestH = FGroesseH - FTeilungH * FTlgGroesseH
                        If tmpTlgH = "E" Then RadioButtonHTeilungE.Checked = True : FTlgGroesseRestH = FGroesseH - FTeilungH * FTlgGroesseH
                        If tmpTlgH = "M" Then RadioButtonHTeilungM.Checked = True : FTlgGroesseRestH = (FGroesseH - FTeilungH * FTlgGroesseH) / 2
                    End If
                    ' Both writes happen with UserCall False, so the remainder box and spinner do
                    ' not recompute the part size that was just entered.
                    TextBoxTeilungRestH.Text = FTlgGroesseRestH
                    NumericUpDownETeilungH.Value = FTeilungH
                End If
            End If
            TeilungHgeaendert = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Takes a typed horizontal remainder at facade level and recomputes the part size under the
    ''' current placement. A value not smaller than FGroesseH is rejected and the previous remainder
    ''' is shown again.
    ''' </summary>
    Private Sub TextBoxTeilungRestH_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTeilungRestH.TextChanged
        If UserCall Then
            UserCall = False
            If ChkFassade Then
                If NumFilter(TextBoxTeilungRestH.Text) <> "" Then
                    If CDbl(NumFilter(TextBoxTeilungRestH.Text)) < FGroesseH Then
                        FTlgGroesseRestH = NumFilter(TextBoxTeilungRestH.Text)
                    Else
                        TextBoxTeilungRestH.Text = FTlgGroesseRestH
                        TextBoxTeilungRestH.Refresh()
                    End If
                End If
                ' Only an exact 0 selects AE here, not the ungenau tolerance used by the part-size
                ' handler; the part size is then simply size / count.
                If FTlgGroesseRestH = 0 Then
                    RadioButtonHTeilungAE.Checked = True
                    RadioButtonHTeilungA.Enabled = False
                    RadioButtonHTeilungM.Enabled = False
                    RadioButtonHTeilungE.Enabled = False
                    FTlgGroesseH = (FGroesseH - FTlgGroesseRestH) / FTeilungH
                Else
                    RadioButtonHTeilungA.Enabled = True
                    RadioButtonHTeilungM.Enabled = True
                    RadioButtonHTeilungE.Enabled = True
                    ' With no placement chosen yet (tmpTlgH empty), A is assumed. In M the typed
                    ' value is the share at each end, so it is deducted twice: size 1000, count 3,
                    ' remainder 50 gives (1000 − 100) / 3 = 300, the same as remainder 100 in A or
                    ' E.
                    If tmpTlgH = "A" Or tmpTlgH = "" Then RadioButtonHTeilungA.Checked = True : FTlgGroesseH = (FGroesseH - FTlgGroesseRestH) / FTeilungH
                    If tmpTlgH = "E" Then RadioButtonHTeilungE.Checked = True : FTlgGroesseH = (FGroesseH - FTlgGroesseRestH) / FTeilungH
                    If tmpTlgH = "M" Then RadioButtonHTeilungM.Checked = True : FTlgGroesseH = (FGroesseH - 2 * FTlgGroesseRestH) / FTeilungH
                End If
                ' Written with UserCall False, so the part-size handler does not derive a new
                ' count and remainder from this value.
                TextBoxTeilungsGroesseH.Text = FTlgGroesseH
            End If
            TeilungHgeaendert = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Selecting AE removes the horizontal remainder: A, M and E are disabled, the remainder
    ''' becomes 0 and the whole size is divided by the count, e.g. 1000 over 4 gives 250.
    ''' </summary>
    Private Sub RadioButtonHTeilungAE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonHTeilungAE.CheckedChanged
        If UserCall Then
            UserCall = False
            RadioButtonHTeilungA.Enabled = False
            RadioButtonHTeilungM.Enabled = False
            RadioButtonHTeilungE.Enabled = False
            FTlgGroesseRestH = 0
            FTlgGroesseH = (FGroesseH - FTlgGroesseRestH) / FTeilungH
            TextBoxTeilungRestH.Text = 0
            TextBoxTeilungsGroesseH.Text = FTlgGroesseH
            TeilungHgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' Switching to end placement A doubles a remainder that M held as a per-end share, e.g. 50
    ''' becomes 100, and tmpTlgH records A. The part size stays as it was, because 100 at one end
    ''' and 50 at each end take up the same length.
    ''' </summary>
    Private Sub RadioButtonHTeilungA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonHTeilungA.CheckedChanged
        If UserCall Then
            UserCall = False
            TeilungHgeaendert = True
            If tmpTlgH = "M" Then FTlgGroesseRestH = FTlgGroesseRestH * 2 : TextBoxTeilungRestH.Text = FTlgGroesseRestH
            tmpTlgH = "A"
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' Switching to middle placement M halves a full remainder from A or E into the per-end share,
    ''' e.g. 100 becomes 50. Coming from an empty tmpTlgH, nothing is halved.
    ''' </summary>
    Private Sub RadioButtonHTeilungM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonHTeilungM.CheckedChanged
        If UserCall Then
            UserCall = False
            TeilungHgeaendert = True
            If tmpTlgH = "A" Or tmpTlgH = "E" Then FTlgGroesseRestH = FTlgGroesseRestH / 2 : TextBoxTeilungRestH.Text = FTlgGroesseRestH
            tmpTlgH = "M"
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' End placement E doubles a per-end remainder from M just as A does, then records E.
    ''' </summary>
    Private Sub RadioButtonHTeilungE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonHTeilungE.CheckedChanged
        If UserCall Then
            UserCall = False
            TeilungHgeaendert = True
            If tmpTlgH = "M" Then FTlgGroesseRestH = FTlgGroesseRestH * 2 : TextBoxTeilungRestH.Text = FTlgGroesseRestH
            tmpTlgH = "E"
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub

#End Region

#Region " Eingabe Teilung Vertikal "

    ''' <summary>
    ''' Vertical counterpart of the count handler. At column level the count is stored in STeilungV,
    ''' and at field level EGroesseV is split evenly, e.g. 900 over 3 shows 300.
    ''' </summary>
    Private Sub NumericUpDownETeilungV_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownETeilungV.ValueChanged
        If UserCall Then
            UserCall = False
            If ChkFassade Then
                FTeilungV = NumericUpDownETeilungV.Value
                If RadioButtonVTeilungM.Checked = True Then FTlgGroesseV = (FGroesseV - 2 * FTlgGroesseRestV) / FTeilungV Else FTlgGroesseV = (FGroesseV - FTlgGroesseRestV) / FTeilungV
                TextBoxTeilungsGroesseV.Text = FTlgGroesseV
            End If
            If ChkSpalte Then
                STeilungV = NumericUpDownETeilungV.Value
            End If
            If ChkFeld Then
                ETeilungV = NumericUpDownETeilungV.Value
                TextBoxTeilungsGroesseV.Text = EGroesseV / ETeilungV
            End If
            TeilungVgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Vertical counterpart of the part-size handler: it derives count and remainder from a typed
    ''' part size, using tmpTlgV and the V radios.
    ''' </summary>
    Private Sub TextBoxTeilungsGroesseV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTeilungsGroesseV.TextChanged
        If UserCall Then
            UserCall = False
            If ChkFassade Then
                If NumFilter(TextBoxTeilungsGroesseV.Text) <> "" Then
                    If CDbl(NumFilter(TextBoxTeilungsGroesseV.Text)) < FGroesseV Then
                        FTlgGroesseV = NumFilter(TextBoxTeilungsGroesseV.Text)
                        TextBoxTeilungsGroesseV.Refresh()
                    Else
                        TextBoxTeilungsGroesseV.Text = FTlgGroesseV
                    End If
                End If
                If FTlgGroesseV > 0 Then
                    ' A count that rounds up on storing would overshoot FGroesseV, so the next
                    ' line steps it down. Example: 2400 / 650 = 3.69; 4 parts would need 2600, so
                    ' 3 are kept with remainder 450.
                    FTeilungV = FGroesseV / FTlgGroesseV
                    If FGroesseV - FTeilungV * FTlgGroesseV < 0 Then FTeilungV = FTeilungV - 1
                    FTlgGroesseRestV = FGroesseV - FTeilungV * FTlgGroesseV
                    ' Below ungenau the fit is treated as exact: AE is checked, A, M and E are
                    ' disabled, and tmpTlgV keeps its last value.
                    If FTlgGroesseRestV < ungenau Then
                        FTlgGroesseRestV = 0
                        RadioButtonVTeilungAE.Checked = True
                        RadioButtonVTeilungA.Enabled = False
                        RadioButtonVTeilungM.Enabled = False
                        RadioButtonVTeilungE.Enabled = False
                    Else
                        RadioButtonVTeilungA.Enabled = True
                        RadioButtonVTeilungM.Enabled = True
                        RadioButtonVTeilungE.Enabled = True
                        If tmpTlgV = "A" Then RadioButtonVTeilungA.Checked = True : FTlgGroesseRestV = FGroesseV - FTeilungV * FTlgGroesseV
                        If tmpTlgV = "E" Then RadioButtonVTeilungE.Checked = True : FTlgGroesseRestV = FGroesseV - FTeilungV * FTlgGroesseV
                        ' In M the leftover is split across both ends, so 450 becomes 225 per end.
                        If tmpTlgV = "M" Then RadioButtonVTeilungM.Checked = True : FTlgGroesseRestV = (FGroesseV - FTeilungV * FTlgGroesseV) / 2
                    End If
                    TextBoxTeilungRestV.Text = FTlgGroesseRestV
                    ' Written under the cleared guard so NumericUpDownETeilungV_ValueChanged does
                    ' not recompute the part size.
                    NumericUpDownETeilungV.Value = FTeilungV
                End If
            End If
            TeilungVgeaendert = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the vertical remainder and spreads the whole vertical size over the count, e.g. 2400
    ''' over 4 gives 600. A, M and E stay disabled until a non-zero remainder is entered or derived.
    ''' </summary>
    Private Sub RadioButtonVTeilungAE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonVTeilungAE.CheckedChanged
        If UserCall Then
            UserCall = False
            RadioButtonVTeilungA.Enabled = False
            RadioButtonVTeilungM.Enabled = False
            RadioButtonVTeilungE.Enabled = False
            FTlgGroesseRestV = 0
            FTlgGroesseV = (FGroesseV - FTlgGroesseRestV) / FTeilungV
            TextBoxTeilungRestV.Text = 0
            TextBoxTeilungsGroesseV.Text = FTlgGroesseV
            TeilungVgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Going from M to A doubles the per-end remainder back to the one-end amount (225 becomes
    ''' 450). The occupied length is unchanged, so the part size is not recomputed.
    ''' </summary>
    Private Sub RadioButtonVTeilungA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonVTeilungA.CheckedChanged
        If UserCall Then
            UserCall = False
            TeilungVgeaendert = True
            If tmpTlgV = "M" Then FTlgGroesseRestV = FTlgGroesseRestV * 2 : TextBoxTeilungRestV.Text = FTlgGroesseRestV
            tmpTlgV = "A"
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' From A or E the full remainder is halved into the per-end share that M uses.
    ''' </summary>
    Private Sub RadioButtonVTeilungM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonVTeilungM.CheckedChanged
        If UserCall Then
            UserCall = False
            TeilungVgeaendert = True
            If tmpTlgV = "A" Or tmpTlgV = "E" Then FTlgGroesseRestV = FTlgGroesseRestV / 2 : TextBoxTeilungRestV.Text = FTlgGroesseRestV
            tmpTlgV = "M"
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' E doubles a per-end remainder from M, like A.
    ''' </summary>
    Private Sub RadioButtonVTeilungE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonVTeilungE.CheckedChanged
        If UserCall Then
            UserCall = False
            TeilungVgeaendert = True
            If tmpTlgV = "M" Then FTlgGroesseRestV = FTlgGroesseRestV * 2 : TextBoxTeilungRestV.Text = FTlgGroesseRestV
            tmpTlgV = "E"
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' Vertical counterpart of the remainder handler: it accepts a remainder below FGroesseV, then
    ''' recomputes FTlgGroesseV for the current placement, treating an empty tmpTlgV as A.
    ''' </summary>
    Private Sub TextBoxTeilungRestV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTeilungRestV.TextChanged
        If UserCall Then
            UserCall = False
            If ChkFassade Then
                If NumFilter(TextBoxTeilungRestV.Text) <> "" Then
                    If CDbl(NumFilter(TextBoxTeilungRestV.Text)) < FGroesseV Then
                        FTlgGroesseRestV = NumFilter(TextBoxTeilungRestV.Text)
                    Else
                        TextBoxTeilungRestV.Text = FTlgGroesseRestV
                        TextBoxTeilungRestV.Refresh()
                    End If
                End If
                ' Only an exact 0 selects AE here; a small non-zero remainder keeps the placement
                ' radios enabled.
                If FTlgGroesseRestV = 0 Then
                    RadioButtonVTeilungAE.Checked = True
                    RadioButtonVTeilungA.Enabled = False
                    RadioButtonVTeilungM.Enabled = False
                    RadioButtonVTeilungE.Enabled = False
                    FTlgGroesseV = (FGroesseV - FTlgGroesseRestV) / FTeilungV
                Else
                    RadioButtonVTeilungA.Enabled = True
                    RadioButtonVTeilungM.Enabled = True
                    RadioButtonVTeilungE.Enabled = True
                    If tmpTlgV = "A" Or tmpTlgV = "" Then RadioButtonVTeilungA.Checked = True : FTlgGroesseV = (FGroesseV - FTlgGroesseRestV) / FTeilungV
                    If tmpTlgV = "E" Then RadioButtonVTeilungE.Checked = True : FTlgGroesseV = (FGroesseV - FTlgGroesseRestV) / FTeilungV
                    ' M deducts the per-end remainder twice: size 2400, count 3, remainder 150
                    ' gives (2400 − 300) / 3 = 700.
                    If tmpTlgV = "M" Then RadioButtonVTeilungM.Checked = True : FTlgGroesseV = (FGroesseV - 2 * FTlgGroesseRestV) / FTeilungV
                End If
                TextBoxTeilungsGroesseV.Text = FTlgGroesseV
            End If
            TeilungVgeaendert = True
            UserCall = True
        End If
    End Sub

#End Region

#Region " Eingabe Feldtypen "
    ''' <summary>
    ''' Each field-type radio sets the pattern pair VTyp and HTyp, stores its own state in its flag
    ''' and marks FTypgeaendert. Both V types give VTyp "+---+" and HTyp "-----".
    ''' </summary>
    Private Sub RadioButtonFTypV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFTypV.CheckedChanged
        If UserCall Then
            UserCall = False
            VTyp = "+---+"
            HTyp = "-----"
            FTypV = RadioButtonFTypV.Checked
            FTypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonFTypVopt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFTypVopt.CheckedChanged
        If UserCall Then
            UserCall = False
            VTyp = "+---+"
            HTyp = "-----"
            FTypVopt = RadioButtonFTypVopt.Checked
            FTypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' The H types swap the two patterns compared with the V types.
    ''' </summary>
    Private Sub RadioButtonFTypH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFTypH.CheckedChanged
        If UserCall Then
            UserCall = False
            VTyp = "-----"
            HTyp = "+---+"
            FTypH = RadioButtonFTypH.Checked
            FTypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonFTypHopt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFTypHopt.CheckedChanged
        If UserCall Then
            UserCall = False
            VTyp = "-----"
            HTyp = "+---+"
            FTypHopt = RadioButtonFTypHopt.Checked
            FTypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    ''' <summary>
    ''' Type x and type VH both use "o---o" for both directions; they differ only in which flag,
    ''' FTypX or FTypVH, records the state.
    ''' </summary>
    Private Sub RadioButtonFTypx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFTypx.CheckedChanged
        If UserCall Then
            UserCall = False
            VTyp = "o---o"
            HTyp = "o---o"
            FTypX = RadioButtonFTypx.Checked
            FTypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonFTypVH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFTypVH.CheckedChanged
        If UserCall Then
            UserCall = False
            VTyp = "o---o"
            HTyp = "o---o"
            FTypVH = RadioButtonFTypVH.Checked
            FTypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
#End Region

#Region " Eingabe Elementtypen "
    ''' <summary>
    ''' Element-type radios write their code into ETyp only when they become checked, so unchecking
    ''' the previous radio leaves ETyp alone; ETypgeaendert is set on both events.
    ''' </summary>
    Private Sub RadioButtonETypGL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypGL.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypGL.Checked = True Then ETyp = "E_GL"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonETypPA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypPA.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypPA.Checked = True Then ETyp = "E_PA"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonETypFR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypFR.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypFR.Checked = True Then ETyp = "E_FR"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonETypFL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypFL.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypFL.Checked = True Then ETyp = "E_FL"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonETypTL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypTL.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypTL.Checked = True Then ETyp = "E_TL"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonETypTR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypTR.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypTR.Checked = True Then ETyp = "E_TR"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonETypT2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypT2.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypT2.Checked = True Then ETyp = "E_T2"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub
    Private Sub RadioButtonETypFK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypFK.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypFK.Checked = True Then ETyp = "E_FK"
            ETypgeaendert = True
            fokus = ButtonOK.Focus = True
            UserCall = True
        End If
    End Sub

#End Region

#End Region

End Class
