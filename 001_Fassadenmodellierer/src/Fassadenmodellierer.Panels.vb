' Moves facade editing data between the form's panel controls and field records, and saves the
' form's template names and numeric limits to a .resx file. The four lesePanel functions each
' build a new Feld from the form's current fields and tag it with Typ 1 to 4. The four ladePanel
' subs go the other way: they copy a stored record from FassadeDB into spinners, text boxes and
' radio buttons, and into the same form fields the readers use (ETyp, ZTeilungH, E_L and so on). A
' read therefore picks up whatever a preceding load, or other code, left in those fields. All four
' loaders end with CheckBoxEqualH and CheckBoxEqualV checked and disabled.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data.OleDb
Imports System.Resources
Imports System.Security.Cryptography
Imports Interop.NALLCOMSERVERLib
Imports DateandTimeRoutines
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes each template name and numeric limit as a named entry of a .resx XML file at
    ''' xmlFileName, using the field name as the key. Code that reads the file back has to look
    ''' entries up by these same key strings, so renaming a key here breaks that lookup.
    ''' </summary>
    Public Sub writeConfigasXML(ByVal xmlFileName As String)

        ' ResXResourceWriter completes the resource file when it is closed (Close generates it),
        ' so every entry has to be added before the first Close call below.
        Dim resx As ResXResourceWriter = New ResXResourceWriter(xmlFileName)

        Try

            ' String entries first: the output and template names, then one template string per
            ' suffixed field.
            resx.AddResource("AusgabeName", AusgabeName)
            resx.AddResource("VorlageName", VorlageName)
            resx.AddResource("strVorlF_GL", strVorlF_GL)
            resx.AddResource("strVorlH_PR", strVorlH_PR)
            resx.AddResource("strVorlH_FU", strVorlH_FU)
            resx.AddResource("strVorlH_DS", strVorlH_DS)
            resx.AddResource("strVorlH_ZA", strVorlH_ZA)
            resx.AddResource("strVorlH_FB", strVorlH_FB)
            resx.AddResource("strVorlV_PR", strVorlV_PR)
            resx.AddResource("strVorlV_FU", strVorlV_FU)
            resx.AddResource("strVorlV_DS", strVorlV_DS)
            resx.AddResource("strVorlV_ZL", strVorlV_ZL)
            resx.AddResource("strVorlV_ZR", strVorlV_ZR)
            resx.AddResource("strVorlE_GL", strVorlE_GL)
            resx.AddResource("strVorlE_PA", strVorlE_PA)
            resx.AddResource("strVorlE_TL", strVorlE_TL)
            resx.AddResource("strVorlE_TR", strVorlE_TR)
            resx.AddResource("strVorlE_T2", strVorlE_T2)
            resx.AddResource("strVorlE_FL", strVorlE_FL)
            resx.AddResource("strVorlE_FR", strVorlE_FR)
            resx.AddResource("strVorlE_FK", strVorlE_FK)
            resx.AddResource("strVorlE_FS", strVorlE_FS)
            resx.AddResource("strVorlE_X", strVorlE_X)

            ' Numeric bounds and offsets follow, each stored under the runtime type of its field,
            ' so a reader has to convert it back to that same type.
            resx.AddResource("HPRmin", HPRmin)
            resx.AddResource("HPRmax", HPRmax)
            resx.AddResource("VPRmax", VPRmax)
            resx.AddResource("VPRmin", VPRmin)
            resx.AddResource("EGLmin", EGLmin)
            resx.AddResource("EGLmax", EGLmax)
            resx.AddResource("EGLverh", EGLverh)
            resx.AddResource("Tminx", Tminx)
            resx.AddResource("Tminy", Tminy)
            resx.AddResource("Tmaxx", Tmaxx)
            resx.AddResource("Tmaxy", Tmaxy)
            resx.AddResource("Fmin", Fmin)
            resx.AddResource("Fmaxx", Fmaxx)
            resx.AddResource("Fmaxy", Fmaxy)
            resx.AddResource("offsetx", offsetx)
            resx.AddResource("offsety", offsety)

            ' The writer is closed here and again in Finally. Any exception inside Try is passed
            ' on to the caller.
            resx.Close()

        Catch e As Exception
            Throw
        Finally

            If Not resx Is Nothing Then

                resx.Close()

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Builds a new Typ 1 record from the facade form fields. F_E is reduced to a Boolean: 0 gives
    ''' False and any other value gives True, so F_E = 3 gives Element True. The four neighbour
    ''' links start at -1.
    ''' </summary>
    Public Function lesePanelFassade() As Feld
        Dim f As New Feld
        f.Typ = 1
        f.PositionH = FPositionH
        f.PositionV = FPositionV
        f.GroesseH = FGroesseH
        f.GroesseV = FGroesseV
        f.FormRechteck = FFormRechteck
        f.FormDiagonalL = FFormDiagonalL
        If F_E = 0 Then
            f.Element = False
        Else
            f.Element = True
        End If
        f.ElementL = -1
        f.ElementR = -1
        f.ElementU = -1
        f.ElementO = -1
        f.TeilungH = FTeilungH
        f.TeilungV = FTeilungV
        f.ElementTyp = ETyp
        lesePanelFassade = f
    End Function

    ''' <summary>
    ''' Typ 2 record: unlike the facade builder, it sets only the vertical position and the
    ''' horizontal division (ZPositionV, ZTeilungH), so PositionH and TeilungV keep whatever a new
    ''' Feld holds.
    ''' </summary>
    Public Function lesePanelZeile() As Feld
        Dim z As New Feld
        z.Typ = 2
        z.PositionV = ZPositionV
        z.GroesseH = ZGroesseH
        z.GroesseV = ZGroesseV
        z.FormRechteck = ZFormRechteck
        z.FormDiagonalL = ZFormDiagonalL
        If Z_E = 0 Then
            z.Element = False
        Else
            z.Element = True
        End If
        z.ElementL = -1
        z.ElementR = -1
        z.ElementU = -1
        z.ElementO = -1
        z.TeilungH = ZTeilungH
        z.ElementTyp = ETyp
        lesePanelZeile = z
    End Function

    ''' <summary>
    ''' Typ 3 record: the shape is fixed to rectangular instead of being read from a form field.
    ''' Only the horizontal position and the vertical division come from SPositionH and STeilungV.
    ''' </summary>
    Public Function lesePanelSpalte() As Feld
        Dim s As New Feld
        s.Typ = 3
        s.PositionH = SPositionH
        s.GroesseH = SGroesseH
        s.GroesseV = SGroesseV
        s.FormRechteck = True
        s.FormDiagonalL = False
        If S_E = 0 Then
            s.Element = False
        Else
            s.Element = True
        End If

        s.ElementL = -1
        s.ElementR = -1
        s.ElementU = -1
        s.ElementO = -1
        s.TeilungV = STeilungV
        s.ElementTyp = ETyp
        lesePanelSpalte = s
    End Function

    ''' <summary>
    ''' Typ 4 record: the division is fixed at 1 by 1. It is the only builder that copies its
    ''' neighbour links from form fields (E_L, E_R, E_U, E_O).
    ''' </summary>
    Public Function lesePanelFeld() As Feld
        Dim e As New Feld
        e.Typ = 4
        e.PositionV = EPositionV
        e.PositionH = EPositionH
        e.GroesseH = EGroesseH
        e.GroesseV = EGroesseV
        e.FormRechteck = ZFormRechteck
        e.FormDiagonalL = ZFormDiagonalL
        If E_E = 0 Then
            e.Element = False
        Else
            e.Element = True
        End If
        ' After ladePanelFeld these four fields hold -2 for an unchecked box and -1 for a checked
        ' one.
        e.ElementL = E_L
        e.ElementR = E_R
        e.ElementU = E_U
        e.ElementO = E_O

        e.TeilungH = 1
        e.TeilungV = 1
        e.ElementTyp = ETyp
        lesePanelFeld = e
    End Function

    ''' <summary>
    ''' Loads entry z of FassadeDB.Z into the panel. z becomes the vertical position, the entry's
    ''' vertical size and horizontal division fill the text boxes and spinners, and its ElementTyp
    ''' selects a radio button and sets ETyp.
    ''' </summary>
    Public Sub ladePanelZeile(ByVal z As Integer)

        'wichtig NumericUpDownEPositionV.Maximum muß vor dem Value gesetzt werden
        NumericUpDownEPositionV.Maximum = FassadeDB.Z.Count - 1    'Z enthält auch das Feld Fassade
        ' Setting Value outside Minimum..Maximum throws ArgumentOutOfRangeException, which is why
        ' Maximum is set first. With a Count of 5 the range ends at 4, so z = 4 is accepted.
        NumericUpDownEPositionV.Value = z

        ' Horizontal positions run from 0 to TeilungH - 1, so TeilungH 4 caps the spinner at 3.
        ' Lowering Maximum below the current Value makes NumericUpDown pull Value down to the new
        ' Maximum.
        NumericUpDownEPositionH.Maximum = FassadeDB.Z(z).TeilungH - 1

        ZPositionV = z
        TextBoxEGroesseV.Text = FassadeDB.Z(z).GroesseV
        ZGroesseV = FassadeDB.Z(z).GroesseV
        ' This spinner's range is not set here, so teilungh must already lie within the range an
        ' earlier call left, such as the 1 to 99 set in ladePanelFassade.
        NumericUpDownETeilungH.Value = FassadeDB.Z(z).teilungh
        ZTeilungH = FassadeDB.Z(z).teilungh
        ' Width of one division: GroesseH 3000 with ZTeilungH 4 shows 750. Under Option Strict Off
        ' the quotient is converted to text implicitly.
        TextBoxTeilungsGroesseH.Text = FassadeDB.Z(z).GroesseH / ZTeilungH

        ' The ElementTyp checks are independent Ifs on exact string matches. A value that matches
        ' none of the ten leaves ETyp and the radio buttons as they were.
        If FassadeDB.Z(z).ElementTyp = "E_GL" Then
            RadioButtonETypGL.Checked = True
            ETyp = "E_GL"
        End If
        If FassadeDB.Z(z).ElementTyp = "E_PA" Then
            RadioButtonETypPA.Checked = True
            ETyp = "E_PA"
        End If
        If FassadeDB.Z(z).ElementTyp = "E_FR" Then
            RadioButtonETypFR.Checked = True
            ETyp = "E_FR"
        End If
        If FassadeDB.Z(z).ElementTyp = "E_FL" Then
            RadioButtonETypFL.Checked = True
            ETyp = "E_FL"
        End If

        If FassadeDB.Z(z).ElementTyp = "E_FK" Then
            RadioButtonETypFK.Checked = True
            ETyp = "E_FK"
        End If
        If FassadeDB.Z(z).ElementTyp = "E_FS" Then
            RadioButtonETypFS.Checked = True
            ETyp = "E_FS"
        End If


        If FassadeDB.Z(z).ElementTyp = "E_TL" Then
            RadioButtonETypTL.Checked = True
            ETyp = "E_TL"
        End If
        If FassadeDB.Z(z).ElementTyp = "E_TR" Then
            RadioButtonETypTR.Checked = True
            ETyp = "E_TR"
        End If
        If FassadeDB.Z(z).ElementTyp = "E_T2" Then
            RadioButtonETypT2.Checked = True
            ETyp = "E_T2"
        End If
        If FassadeDB.Z(z).ElementTyp = "E_X" Then
            RadioButtonETypX.Checked = True
            ETyp = "E_X"
        End If
        CheckBoxEqualH.Checked = True
        CheckBoxEqualH.Enabled = False
        CheckBoxEqualV.Checked = True
        CheckBoxEqualV.Enabled = False
    End Sub



    ''' <summary>
    ''' Loads entry s of FassadeDB.S into the panel, mirroring ladePanelZeile on the other axis. s
    ''' becomes the horizontal position, and the entry's horizontal size and vertical division fill
    ''' the controls.
    ''' </summary>
    Public Sub ladePanelSpalte(ByVal s As Integer)

        'Skalen in der RegistryMaske einstellen

        NumericUpDownEPositionH.Maximum = FassadeDB.S.Count - 1
        NumericUpDownEPositionH.Minimum = 0
        ' Vertical positions are limited to 0..TeilungV - 1 of this entry, so TeilungV 3 allows 0
        ' to 2.
        NumericUpDownEPositionV.Maximum = FassadeDB.S(s).TeilungV - 1
        ' Value is set only after both bounds, so s = Count - 1 is accepted. A value outside
        ' 0..Count - 1 throws.
        NumericUpDownEPositionH.Value = s
        SPositionH = s


        TextBoxEGroesseH.Text = FassadeDB.S(s).Groesseh
        SGroesseH = FassadeDB.S(s).Groesseh
        ' As in the row loader, this spinner's range is taken from an earlier call, so an
        ' out-of-range teilungv throws.
        NumericUpDownETeilungV.Value = FassadeDB.S(s).teilungv
        STeilungV = FassadeDB.S(s).teilungv
        ' Height of one division: GroesseV 2400 over STeilungV 3 gives 800.
        TextBoxTeilungsGroesseV.Text = FassadeDB.S(s).GroesseV / STeilungV

        If FassadeDB.S(s).ElementTyp = "E_GL" Then
            RadioButtonETypGL.Checked = True
            ETyp = "E_GL"
        End If
        If FassadeDB.S(s).ElementTyp = "E_PA" Then
            RadioButtonETypPA.Checked = True
            ETyp = "E_PA"
        End If
        If FassadeDB.S(s).ElementTyp = "E_FR" Then
            RadioButtonETypFR.Checked = True
            ETyp = "E_FR"
        End If
        If FassadeDB.S(s).ElementTyp = "E_FL" Then
            RadioButtonETypFL.Checked = True
            ETyp = "E_FL"
        End If

        If FassadeDB.S(s).ElementTyp = "E_FK" Then
            RadioButtonETypFK.Checked = True
            ETyp = "E_FK"
        End If
        If FassadeDB.S(s).ElementTyp = "E_FS" Then
            RadioButtonETypFS.Checked = True
            ETyp = "E_FS"
        End If

        If FassadeDB.S(s).ElementTyp = "E_TL" Then
            RadioButtonETypTL.Checked = True
            ETyp = "E_TL"
        End If
        If FassadeDB.S(s).ElementTyp = "E_TR" Then
            RadioButtonETypTR.Checked = True
            ETyp = "E_TR"
        End If
        If FassadeDB.S(s).ElementTyp = "E_T2" Then
            RadioButtonETypT2.Checked = True
            ETyp = "E_T2"
        End If
        If FassadeDB.S(s).ElementTyp = "E_X" Then
            RadioButtonETypX.Checked = True
            ETyp = "E_X"
        End If
        CheckBoxEqualH.Checked = True
        CheckBoxEqualH.Enabled = False
        CheckBoxEqualV.Checked = True
        CheckBoxEqualV.Enabled = False
    End Sub


    ''' <summary>
    ''' Loads the facade record FassadeDB.f. Positions and sizes are copied from the record, but the
    ''' division counts are recalculated from xlist, ylist and the selected division radio buttons
    ''' rather than read from the record.
    ''' </summary>
    Public Sub ladePanelFassade()


        'Musterregeln
        'Minimum der Teilung einer Zeile + 1
        'Position darf nicht größer als Teilung -1

        NumericUpDownEPositionH.Minimum = 0
        ' The 0..99 ranges are set before the values, so any stored position within them loads
        ' without an exception.
        NumericUpDownEPositionH.Maximum = 99
        NumericUpDownEPositionV.Minimum = 0
        NumericUpDownEPositionV.Maximum = 99
        FPositionH = FassadeDB.f.PositionH
        FPositionV = FassadeDB.f.PositionV
        NumericUpDownEPositionH.Value = FPositionH
        NumericUpDownEPositionV.Value = FPositionV
        FGroesseH = FassadeDB.f.GroesseH
        FGroesseV = FassadeDB.f.GroesseV

        ' Each count starts at the list's Count - 1. For xlist with 6 entries, FTeilungH is 5,
        ' becomes 4 if A or E is checked, and 3 if M is checked. A result below 1 makes the later
        ' Value assignment throw, because both division spinners start at 1.
        FTeilungH = xlist.Count - 1
        FTeilungV = ylist.Count - 1


        If RadioButtonHTeilungA.Checked = True Or RadioButtonHTeilungE.Checked = True Then
            FTeilungH = FTeilungH - 1
        End If

        If RadioButtonHTeilungM.Checked = True Then
            FTeilungH = FTeilungH - 2
        End If


        If RadioButtonVTeilungA.Checked = True Or RadioButtonVTeilungE.Checked = True Then
            FTeilungV = FTeilungV - 1
        End If

        If RadioButtonVTeilungM.Checked = True Then
            FTeilungV = FTeilungV - 2
        End If


        TextBoxEGroesseH.Text = FGroesseH
        TextBoxEGroesseV.Text = FGroesseV
        NumericUpDownETeilungV.Minimum = 1
        NumericUpDownETeilungV.Maximum = 99
        NumericUpDownETeilungH.Minimum = 1
        NumericUpDownETeilungH.Maximum = 99

        ' When UserCall is False, it is raised to True for the two spinner assignments and then
        ' put back, so code that runs on their ValueChanged events sees True. When it is already
        ' True it is left alone. In both branches the two geaendert flags are cleared after the
        ' values are set, so any change these assignments made ends up unflagged.
        If UserCall = False Then
            UserCall = True
            NumericUpDownETeilungV.Value = FTeilungV
            NumericUpDownETeilungH.Value = FTeilungH
            TeilungVgeaendert = False
            TeilungHgeaendert = False
            UserCall = False

        Else
            NumericUpDownETeilungV.Value = FTeilungV
            NumericUpDownETeilungH.Value = FTeilungH
            TeilungVgeaendert = False
            TeilungHgeaendert = False
        End If

        ' The same ten-way ElementTyp match as the other loaders, here against the facade record.
        If FassadeDB.f.ElementTyp = "E_GL" Then
            RadioButtonETypGL.Checked = True
            ETyp = "E_GL"
        End If
        If FassadeDB.f.ElementTyp = "E_PA" Then
            RadioButtonETypPA.Checked = True
            ETyp = "E_PA"
        End If
        If FassadeDB.f.ElementTyp = "E_FR" Then
            RadioButtonETypFR.Checked = True
            ETyp = "E_FR"
        End If
        If FassadeDB.f.ElementTyp = "E_FL" Then
            RadioButtonETypFL.Checked = True
            ETyp = "E_FL"
        End If

        If FassadeDB.f.ElementTyp = "E_FK" Then
            RadioButtonETypFK.Checked = True
            ETyp = "E_FK"
        End If
        If FassadeDB.f.ElementTyp = "E_FS" Then
            RadioButtonETypFS.Checked = True
            ETyp = "E_FS"
        End If

        If FassadeDB.f.ElementTyp = "E_TL" Then
            RadioButtonETypTL.Checked = True
            ETyp = "E_TL"
        End If
        If FassadeDB.f.ElementTyp = "E_TR" Then
            RadioButtonETypTR.Checked = True
            ETyp = "E_TR"
        End If
        If FassadeDB.f.ElementTyp = "E_T2" Then
            RadioButtonETypT2.Checked = True
            ETyp = "E_T2"
        End If

        If FassadeDB.f.ElementTyp = "E_X" Then
            RadioButtonETypX.Checked = True
            ETyp = "E_X"
        End If

        CheckBoxEqualH.Checked = True
        CheckBoxEqualH.Enabled = False
        CheckBoxEqualV.Checked = True
        CheckBoxEqualV.Enabled = False


    End Sub

    ''' <summary>
    ''' Loads entry e of FassadeDB.E into the panel, including its neighbour flags and division-size
    ''' texts, and enables the position and size controls.
    ''' </summary>
    Public Sub ladePanelFeld(ByVal e As Integer)
        Dim f As New Feld, f1 As Feld
        f1 = New Feld
        f = FassadeDB.E(e)

        EPositionH = f.PositionH
        EPositionV = f.PositionV
        ' Position ranges come from the Z and S counts, so a stored position above Count - 1 on
        ' either axis throws when Value is assigned.
        NumericUpDownEPositionV.Minimum = 0
        NumericUpDownEPositionV.Maximum = FassadeDB.Z.Count - 1    'Z enthält auch das Feld Fassade
        NumericUpDownEPositionH.Minimum = 0
        NumericUpDownEPositionH.Maximum = FassadeDB.S.Count - 1
        NumericUpDownEPositionH.Value = f.PositionH
        NumericUpDownEPositionV.Value = f.PositionV

        EGroesseH = f.GroesseH
        EGroesseV = f.GroesseV
        TextBoxEGroesseH.Text = f.GroesseH
        TextBoxEGroesseV.Text = f.GroesseV

        ' Unlike the row and column loaders, the division-size boxes show the whole size without
        ' dividing it by the division count.
        TextBoxTeilungsGroesseH.Text = f.GroesseH
        TextBoxTeilungsGroesseV.Text = f.GroesseV
        ETeilungV = f.TeilungV
        EteilungH = f.TeilungH
        ' These spinners keep whatever range an earlier call left, such as 1 to 99 from
        ' ladePanelFassade, so a TeilungV or TeilungH outside that range throws.
        NumericUpDownETeilungV.Value = f.TeilungV
        NumericUpDownETeilungH.Value = f.TeilungH

        If f.ElementTyp = "E_GL" Then
            RadioButtonETypGL.Checked = True
            ETyp = "E_GL"
        End If
        If f.ElementTyp = "E_PA" Then
            RadioButtonETypPA.Checked = True
            ETyp = "E_PA"
        End If
        If f.ElementTyp = "E_FR" Then
            RadioButtonETypFR.Checked = True
            ETyp = "E_FR"
        End If
        If f.ElementTyp = "E_FL" Then
            RadioButtonETypFL.Checked = True
            ETyp = "E_FL"
        End If
        If f.ElementTyp = "E_FK" Then
            RadioButtonETypFK.Checked = True
            ETyp = "E_FK"
        End If
        If f.ElementTyp = "E_FS" Then
            RadioButtonETypFS.Checked = True
            ETyp = "E_FS"
        End If


        If f.ElementTyp = "E_TL" Then
            RadioButtonETypTL.Checked = True
            ETyp = "E_TL"
        End If
        If f.ElementTyp = "E_TR" Then
            RadioButtonETypTR.Checked = True
            ETyp = "E_TR"
        End If
        If f.ElementTyp = "E_T2" Then
            RadioButtonETypT2.Checked = True
            ETyp = "E_T2"
        End If
        If f.ElementTyp = "E_X" Then
            RadioButtonETypX.Checked = True
            ETyp = "E_X"
        End If

        ' Each neighbour flag becomes two-valued on load. -2 clears the box and stores -2, and any
        ' other stored value (even 0 or 5) checks it and stores -1, so a later lesePanelFeld
        ' writes back only -1 or -2.
        If f.ElementL = -2 Then
            CheckBoxEL.Checked = False
            E_L = -2
        Else
            CheckBoxEL.Checked = True
            E_L = -1
        End If
        If f.ElementR = -2 Then
            CheckBoxER.Checked = False
            E_R = -2
        Else
            CheckBoxER.Checked = True
            E_R = -1
        End If
        If f.ElementU = -2 Then
            CheckBoxEU.Checked = False
            E_U = -2
        Else
            CheckBoxEU.Checked = True
            E_U = -1
        End If
        If f.ElementO = -2 Then
            CheckBoxEO.Checked = False
            E_O = -2
        Else
            CheckBoxEO.Checked = True
            E_O = -1
        End If

        ' Only this loader changes the Enabled state of the position, size and division-size
        ' controls, and it enables all of them.
        NumericUpDownEPositionH.Enabled = True
        NumericUpDownEPositionV.Enabled = True
        TextBoxEGroesseV.Enabled = True
        TextBoxEGroesseH.Enabled = True
        CheckBoxEqualH.Checked = True
        CheckBoxEqualH.Enabled = False
        CheckBoxEqualV.Checked = True
        CheckBoxEqualV.Enabled = False
        TextBoxTeilungsGroesseH.Enabled = True
        TextBoxTeilungsGroesseV.Enabled = True

    End Sub

End Class
