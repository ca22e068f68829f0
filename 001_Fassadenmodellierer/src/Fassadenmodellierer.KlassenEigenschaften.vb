' Holds the data types behind the facade model and the input handlers of the form's property,
' configuration and template tabs. Element, ElementV and Feld sort by their first point: Element
' and Feld by y then x, ElementV by x then y. Fassade and the NOI_* classes carry XmlSerializer
' attributes that fix element and attribute names in the XML. Checkbox and radio handlers guard
' themselves with the shared UserCall flag and set change flags. Numeric text boxes store
' NumFilter's result and revert to the stored value when it is empty. The import and
' template-selection handlers lock every checkbox before importing and then pass NOI_DB to
' kopiereVorlagen.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic
Imports System.Collections
Imports NALLCOMSERVERLib


Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region "XML"

    ''' <summary>
    ''' Element sorts by its first point, y first and x second, so a sorted list runs along rows.
    ''' </summary>
    Public Class Element

        Implements IComparable

        Public Position As Integer
        Public SubPosition As Integer
        Public Laenge As Double
        ''' <summary>
        ''' Pkt(1) gives two slots, indexes 0 and 1. Only Pkt(0) affects sorting.
        ''' </summary>
        Public Pkt(1) As Punkt
        Public Typ As String


        ''' <summary>
        ''' obj must be a non-null Element and both instances need Pkt(0) set. Example: (0,5)
        ''' against (3,5) has equal y, so x decides and the result is negative, putting (0,5) first.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim r As Integer
            Dim s1 As Element = Me
            Dim s2 As Element = obj


            ' The y coordinate is compared first, so two elements on the same row are ordered only
            ' by x.
            r = s1.Pkt(0).y.CompareTo(s2.Pkt(0).y)

            If r = 0 Then
                Return s1.Pkt(0).x.CompareTo(s2.Pkt(0).x)
            Else
                Return r
            End If

        End Function
    End Class

    ''' <summary>
    ''' ElementV has the same fields as Element but sorts by x first and y second, so a sorted list
    ''' runs along columns.
    ''' </summary>
    Public Class ElementV

        Implements IComparable

        Public Position As Integer
        Public SubPosition As Integer
        Public Laenge As Double
        Public Pkt(1) As Punkt
        Public Typ As String


        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim r As Integer
            Dim s1 As ElementV = Me
            Dim s2 As ElementV = obj


            ' Swapping the key order is the only difference from Element. Example: (2,9) sorts
            ' before (3,0) because x decides first.
            r = s1.Pkt(0).x.CompareTo(s2.Pkt(0).x)


            If r = 0 Then
                Return s1.Pkt(0).y.CompareTo(s2.Pkt(0).y)
            Else
                Return r
            End If

        End Function
    End Class

    ''' <summary>
    ''' drwElement pairs the integer el with four points, slots 0 to 3.
    ''' </summary>
    Public Class drwElement
        Public el As Integer
        Public Pkt(3) As Punkt
    End Class

    ''' <summary>
    ''' Feld sorts like Element, by y and then x of Pkt(0). Its other fields are data that the sort
    ''' ignores.
    ''' </summary>
    Public Class Feld

        Implements IComparable

        Public Typ As Integer
        Public PositionH As Integer
        Public PositionV As Integer
        ''' <summary>
        ''' Pkt(3) gives four slots. Only Pkt(0) takes part in CompareTo.
        ''' </summary>
        Public Pkt(3) As Punkt
        Public GroesseH As Double
        Public GroesseV As Double
        Public FormRechteck As Boolean
        Public FormDiagonalL As Boolean
        Public ElementL As Integer
        Public ElementR As Integer
        Public ElementU As Integer
        Public ElementO As Integer
        Public ElementTyp As String
        Public Element As Boolean
        Public TeilungH As Integer
        Public TeilungV As Integer
        Public aktiv As Boolean
        ''' <summary>
        ''' Every Feld gets its own empty ArrayList, so instances never share a Member list.
        ''' </summary>
        Public Member As New ArrayList


        ''' <summary>
        ''' obj must be a non-null Feld with Pkt(0) set. The result is ordered by row and then by
        ''' column, matching Element.
        ''' </summary>
        Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            Dim r As Integer
            Dim s1 As Feld = Me
            Dim s2 As Feld = obj


            r = s1.Pkt(0).y.CompareTo(s2.Pkt(0).y)

            If r = 0 Then
                Return s1.Pkt(0).x.CompareTo(s2.Pkt(0).x)
            Else
                Return r
            End If

        End Function
    End Class

    ''' <summary>
    ''' Felder and the four classes below add no members to ArrayList. They only give distinct type
    ''' names to the collections.
    ''' </summary>
    Public Class Felder
        Inherits System.Collections.ArrayList
    End Class

    Public Class VElemente
        Inherits System.Collections.ArrayList
    End Class

    Public Class HElemente
        Inherits System.Collections.ArrayList
    End Class

    Public Class Zeile
        Inherits System.Collections.ArrayList
    End Class

    Public Class Spalte
        Inherits System.Collections.ArrayList
    End Class


    ''' <summary>
    ''' Fassade is the root object for XML serialization. Each field is created on construction, so
    ''' a new Fassade serializes without null members.
    ''' </summary>
    Public Class Fassade
        ''' <summary>
        ''' XmlElement renames the serialized elements. The field f is written as "Fassade", and dv
        ''' and dh are written as "DummyV" and "DummyH".
        ''' </summary>
        <XmlElement("Fassade")> Public f As New Feld
        <XmlElement("DummyV")> Public dv As New Element
        <XmlElement("DummyH")> Public dh As New Element

        ''' <summary>
        ''' XmlArray writes each list inside a wrapper element with the given name, for example E
        ''' becomes &lt;Felder&gt;...&lt;/Felder&gt; with one child per item.
        ''' </summary>
        <XmlArray("Felder")> Public E As New ArrayList
        <XmlArray("Zeile")> Public Z As New ArrayList
        <XmlArray("Spalte")> Public S As New ArrayList
        <XmlArray("V-Elemente")> Public V As New ArrayList
        <XmlArray("H-Elemente")> Public H As New ArrayList
    End Class

    ''' <summary>
    ''' The public fields become child elements named after the fields, because they carry no
    ''' attributes. Both are created on construction.
    ''' </summary>
    Public Class NOI_DOCUMENT
        Public NOI_VERSION As New NOI_VERSION
        Public NOI_MODEL_SECTION As New NOI_MODEL_SECTION
    End Class

    Public Class NOI_VERSION
        ''' <summary>
        ''' The three strings are written as XML attributes of NOI_VERSION rather than as child
        ''' elements.
        ''' </summary>
        <XmlAttribute("info_1")> Public info_1 As String
        <XmlAttribute("info_2")> Public info_2 As String
        <XmlAttribute("info_3")> Public info_3 As String
    End Class

    Public Class NOI_MODEL_SECTION
        ''' <summary>
        ''' XmlElement on an array writes each item as a repeated sibling element with no wrapper.
        ''' An array that stays Nothing produces no elements.
        ''' </summary>
        <XmlElement("NOI_BASIS_MACRO")> Public NOI_BASIS_MACRO() As NOI_BASIS_MACRO
        <XmlElement("NOI_BASIS_MACROPLACEMENT")> Public NOI_BASIS_MACROPLACEMENT() As NOI_BASIS_MACROPLACEMENT
    End Class

    ''' <summary>
    ''' This type has the same three UUID members as NOI_BASIS_OBJECT but no NOI_COMMON_STYLE.
    ''' </summary>
    Public Class NOI_BASIS_OBJECT_WITHOUT_COMMONSTYLE
        Public NOI_UUID As New NOI_UUID
        Public NOI_SEGMENT_UUID As New NOI_SEGMENT_UUID
        Public NOI_NAMED_UUID As New NOI_NAMED_UUID
    End Class

    ''' <summary>
    ''' This type adds NOI_COMMON_STYLE to the three UUID members. NOI_BASIS_MACRO inherits all
    ''' four.
    ''' </summary>
    Public Class NOI_BASIS_OBJECT
        Public NOI_UUID As New NOI_UUID
        Public NOI_SEGMENT_UUID As New NOI_SEGMENT_UUID
        Public NOI_NAMED_UUID As New NOI_NAMED_UUID
        Public NOI_COMMON_STYLE As New NOI_COMMON_STYLE
    End Class

    Partial Public Class NOI_BASIS_MACRO
        Inherits NOI_BASIS_OBJECT

    End Class

    ''' <summary>
    ''' A StreamWriter opened on a path creates the file or overwrites it, so the file ends up
    ''' holding exactly AttrText.
    ''' </summary>
    Private Sub schreibTextinDatei(ByVal AttrText As String, ByVal tmpFileName As String)
        Dim sw As New StreamWriter(tmpFileName)
        sw.Write(AttrText)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Returns the last entry in ordner whose lowercased ToString text starts with first. If none
    ''' matches, it returns "cfg.resx".
    ''' </summary>
    Private Function holeLinkDateiName(ByVal ordner As String, ByVal first As String) As String
        Dim file As String
        Dim strLinkFilename As String = ""
        Dim tmp As String
        Dim i As Integer
        Dim direct As New DirectoryInfo(ordner)
        Dim AryFi() As FileInfo = direct.GetFiles

        ' When the folder is empty, GetUpperBound(0) is -1, so the loop does not run and the
        ' fallback applies.
        For i = 0 To AryFi.GetUpperBound(0)
            file = AryFi(i).ToString
            tmp = (file).ToLower
            ' Only the file text is lowercased, so first must be passed in lowercase to match
            ' regardless of case. A later match overwrites an earlier one.
            If tmp.StartsWith(first) Then
                strLinkFilename = file
            End If
        Next

        ' An empty result means no file matched. The fixed name is returned then, so the caller
        ' always gets a non-empty name.
        If strLinkFilename = "" Then
            strLinkFilename = "cfg.resx"
        End If
        holeLinkDateiName = strLinkFilename
    End Function
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' UserCall is switched off while the handler runs, so control changes made meanwhile skip the
    ''' guarded handlers. It must be switched back on at the end, or the guarded handlers stay
    ''' inert.
    ''' </summary>
    Private Sub RadioButtonETypFS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypFS.CheckedChanged
        If UserCall Then
            UserCall = False
            ' CheckedChanged also fires when this button is deselected. In that case ETyp keeps
            ' its value, yet ETypgeaendert is still set.
            If RadioButtonETypFS.Checked Then
                ETyp = "E_FS"
            End If
            ETypgeaendert = True
            ' Focus returns whether ButtonOK took focus, and that Boolean is kept in fokus.
            fokus = ButtonOK.Focus()
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the FS handler but does not move focus to ButtonOK.
    ''' </summary>
    Private Sub RadioButtonETypX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonETypX.CheckedChanged
        If UserCall Then
            UserCall = False
            If RadioButtonETypX.Checked Then
                ETyp = "E_X"
            End If
            ETypgeaendert = True
            UserCall = True
        End If
    End Sub

    ''' <summary>
    ''' Checked stores -1 in E_L and unchecked stores -2. The three sibling handlers below use the
    ''' same codes for E_R, E_U and E_O and set the same ERandgeaendert flag.
    ''' </summary>
    Private Sub CheckBoxEL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEL.CheckedChanged
        If UserCall Then
            UserCall = False
            If CheckBoxEL.Checked Then
                E_L = -1
            Else
                E_L = -2
            End If
            ERandgeaendert = True
            fokus = ButtonOK.Focus()
            UserCall = True
        End If
    End Sub

    Private Sub CheckBoxER_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxER.CheckedChanged
        If UserCall Then
            UserCall = False
            If CheckBoxER.Checked Then
                E_R = -1
            Else
                E_R = -2
            End If
            ERandgeaendert = True
            fokus = ButtonOK.Focus()
            UserCall = True
        End If
    End Sub

    Private Sub CheckBoxEU_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEU.CheckedChanged
        If UserCall Then
            UserCall = False
            If CheckBoxEU.Checked Then
                E_U = -1
            Else
                E_U = -2
            End If
            ERandgeaendert = True
            fokus = ButtonOK.Focus()
            UserCall = True
        End If
    End Sub

    Private Sub CheckBoxEO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxEO.CheckedChanged
        If UserCall Then
            UserCall = False
            If CheckBoxEO.Checked Then
                E_O = -1
            Else
                E_O = -2
            End If
            ERandgeaendert = True
            fokus = ButtonOK.Focus()
            UserCall = True
        End If
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Each text handler in this region copies the box's full text on every change, so its field
    ''' always matches the box. No parsing or check is done.
    ''' </summary>
    Private Sub TextBoxHPR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHPR.TextChanged
        strVorlH_PR = TextBoxHPR.Text
    End Sub

    Private Sub TextBoxHDS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHDS.TextChanged
        strVorlH_DS = TextBoxHDS.Text
    End Sub


    Private Sub TextBoxVPR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVPR.TextChanged
        strVorlV_PR = TextBoxVPR.Text
    End Sub

    Private Sub TextBoxVDS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVDS.TextChanged
        strVorlV_DS = TextBoxVDS.Text
    End Sub

    Private Sub TextBoxEGL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEGL.TextChanged
        strVorlE_GL = TextBoxEGL.Text
    End Sub

    Private Sub TextBoxFGL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFGL.TextChanged
        strVorlF_GL = TextBoxFGL.Text
    End Sub

    Private Sub TextBoxHFU_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHFU.TextChanged
        strVorlH_FU = TextBoxHFU.Text
    End Sub

    Private Sub TextBoxHZA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHZA.TextChanged
        strVorlH_ZA = TextBoxHZA.Text
    End Sub

    Private Sub TextBoxHFB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHFB.TextChanged
        strVorlH_FB = TextBoxHFB.Text
    End Sub

    Private Sub TextBoxVFU_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVFU.TextChanged
        strVorlV_FU = TextBoxVFU.Text
    End Sub

    Private Sub TextBoxEX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEX.TextChanged
        strVorlE_X = TextBoxEX.Text
    End Sub

    Private Sub TextBoxEFS_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEFS.TextChanged
        strVorlE_FS = TextBoxEFS.Text
    End Sub

    Private Sub TextBoxEFK_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEFK.TextChanged
        strVorlE_FK = TextBoxEFK.Text
    End Sub

    Private Sub TextBoxEFR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEFR.TextChanged
        strVorlE_FR = TextBoxEFR.Text
    End Sub

    Private Sub TextBoxEFL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEFL.TextChanged
        strVorlE_FL = TextBoxEFL.Text
    End Sub

    Private Sub TextBoxET2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxET2.TextChanged
        strVorlE_T2 = TextBoxET2.Text
    End Sub

    Private Sub TextBoxETR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxETR.TextChanged
        strVorlE_TR = TextBoxETR.Text
    End Sub

    Private Sub TextBoxETL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxETL.TextChanged
        strVorlE_TL = TextBoxETL.Text
    End Sub

    Private Sub TextBoxEPA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEPA.TextChanged
        strVorlE_PA = TextBoxEPA.Text
    End Sub

    Private Sub TextBoxVZR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVZR.TextChanged
        strVorlV_ZR = TextBoxVZR.Text
    End Sub

    Private Sub TextBoxVZL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVZL.TextChanged
        strVorlV_ZL = TextBoxVZL.Text
    End Sub
#End Region

#Region "Menü"

    ''' <summary>
    ''' Before the import, CheckBoxFGL is forced on and every other category checkbox is forced off.
    ''' All of them are disabled, so the user cannot change the selection during the import.
    ''' </summary>
    Private Sub ButtonreadNOIXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonreadNOIXML.Click
        CheckBoxFGL.Checked = True
        CheckBoxFGL.Enabled = False

        CheckBoxHPR.Checked = False
        CheckBoxHPR.Enabled = False

        CheckBoxHFU.Checked = False
        CheckBoxHFU.Enabled = False

        CheckBoxHDS.Checked = False
        CheckBoxHDS.Enabled = False

        CheckBoxHZA.Checked = False
        CheckBoxHZA.Enabled = False

        CheckBoxHFB.Checked = False
        CheckBoxHFB.Enabled = False

        CheckBoxVPR.Checked = False
        CheckBoxVPR.Enabled = False

        CheckBoxVFU.Checked = False
        CheckBoxVFU.Enabled = False

        CheckBoxVDS.Checked = False
        CheckBoxVDS.Enabled = False

        CheckBoxVZL.Checked = False
        CheckBoxVZL.Enabled = False

        CheckBoxVZR.Checked = False
        CheckBoxVZR.Enabled = False

        CheckBoxEGL.Checked = False
        CheckBoxEGL.Enabled = False

        CheckBoxEPA.Checked = False
        CheckBoxEPA.Enabled = False

        CheckBoxETL.Checked = False
        CheckBoxETL.Enabled = False

        CheckBoxETR.Checked = False
        CheckBoxETR.Enabled = False

        CheckBoxET2.Checked = False
        CheckBoxET2.Enabled = False

        CheckBoxEFL.Checked = False
        CheckBoxEFL.Enabled = False

        CheckBoxEFR.Checked = False
        CheckBoxEFR.Enabled = False

        CheckBoxEFK.Checked = False
        CheckBoxEFK.Enabled = False

        CheckBoxEFS.Checked = False
        CheckBoxEFS.Enabled = False

        CheckBoxEX.Checked = False
        CheckBoxEX.Enabled = False

        ' kopiereVorlagen runs after ImportXML, so it receives NOI_DB in whatever state the import
        ' leaves it.
        ImportXML()
        kopiereVorlagen(NOI_DB)
    End Sub


#End Region

#Region "Tab 'Konfiguration'"

    Private Sub TextBoxVorlage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVorlage.TextChanged
        VorlageName = TextBoxVorlage.Text
    End Sub

    Private Sub TextBoxAusgabe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxAusgabe.TextChanged
        AusgabeName = TextBoxAusgabe.Text
    End Sub

    ''' <summary>
    ''' When NumFilter returns an empty string, the box is reset to the last stored offsetx, which
    ''' undoes the edit. Otherwise the filtered text is stored.
    ''' </summary>
    Private Sub TextBoxOffsetx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxOffsetx.TextChanged
        If NumFilter(TextBoxOffsetx.Text) = "" Then
            ' Setting Text raises TextChanged again, so the handler runs a second time with the
            ' restored text.
            TextBoxOffsetx.Text = CStr(offsetx)
        Else
            offsetx = NumFilter(TextBoxOffsetx.Text)
        End If
    End Sub

    Private Sub TextBoxOffsety_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxOffsety.TextChanged
        If NumFilter(TextBoxOffsety.Text) = "" Then
            TextBoxOffsety.Text = CStr(offsety)
        Else
            offsety = NumFilter(TextBoxOffsety.Text)
        End If
    End Sub

    Private Sub ButtonTextAnzeige_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTextAnzeige.Click
        ausgabeText(FassadeDB)
    End Sub


    ''' <summary>
    ''' Cancelling the dialog does nothing. Only OK leads to speichereConfig with the chosen path.
    ''' </summary>
    Private Sub ButtonSaveTab2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveTab2.Click
        If SaveFileDialogCfg.ShowDialog() = DialogResult.OK Then
            Dim Datei As String
            Datei = SaveFileDialogCfg.FileName
            speichereConfig(Datei)
        End If
    End Sub

    Private Sub ButtonLoadTab2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoadTab2.Click
        If OpenFileDialogCfg.ShowDialog = DialogResult.OK Then
            Dim Datei As String
            Datei = OpenFileDialogCfg.FileName
            ladeConfig(Datei)
        End If
    End Sub

    ''' <summary>
    ''' This handler reloads configuration from a fixed file name and does nothing when that file is
    ''' missing.
    ''' </summary>
    Private Sub ButtonResetConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonResetConfig.Click
        Dim Datei As String
        ' The name is joined without a separator, so RESFolder must already end with one.
        Datei = RESFolder & "standard.fcg"
        Dim Info As New FileInfo(Datei)

        If Info.Exists Then
            ladeConfig(Datei)
        End If
    End Sub

#End Region

#Region "Tab 'Vorlage'"

    ''' <summary>
    ''' Each numeric box in this region follows one rule: an edit that NumFilter turns into an empty
    ''' string is replaced by the last stored value, and any other edit stores the filtered text.
    ''' Rewriting Text re-enters the handler once.
    ''' </summary>
    Private Sub TextBoxHPRmin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHPRmin.TextChanged
        If NumFilter(TextBoxHPRmin.Text) = "" Then
            TextBoxHPRmin.Text = CStr(HPRmin)
        Else
            HPRmin = NumFilter(TextBoxHPRmin.Text)
        End If
    End Sub

    Private Sub TextBoxHPRmax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxHPRmax.TextChanged
        If NumFilter(TextBoxHPRmax.Text) = "" Then
            TextBoxHPRmax.Text = CStr(HPRmax)
        Else
            HPRmax = NumFilter(TextBoxHPRmax.Text)
        End If
    End Sub

    Private Sub TextBoxVPRmin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVPRmin.TextChanged
        If NumFilter(TextBoxVPRmin.Text) = "" Then
            TextBoxVPRmin.Text = CStr(VPRmin)
        Else
            VPRmin = NumFilter(TextBoxVPRmin.Text)
        End If
    End Sub

    Private Sub TextBoxVPRmax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxVPRmax.TextChanged
        If NumFilter(TextBoxVPRmax.Text) = "" Then
            TextBoxVPRmax.Text = CStr(VPRmax)
        Else
            VPRmax = NumFilter(TextBoxVPRmax.Text)
        End If
    End Sub

    Private Sub TextBoxEGLmin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEGLmin.TextChanged
        If NumFilter(TextBoxEGLmin.Text) = "" Then
            TextBoxEGLmin.Text = CStr(EGLmin)
        Else
            EGLmin = NumFilter(TextBoxEGLmin.Text)
        End If
    End Sub

    Private Sub TextBoxEGLmax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEGLmax.TextChanged
        If NumFilter(TextBoxEGLmax.Text) = "" Then
            TextBoxEGLmax.Text = CStr(EGLmax)
        Else
            EGLmax = NumFilter(TextBoxEGLmax.Text)
        End If
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this box is stored as raw text without NumFilter, so any input is
    ''' accepted.
    ''' </summary>
    Private Sub TextBoxEGLVerh_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxEGLVerh.TextChanged
        strEGLverh = TextBoxEGLVerh.Text
    End Sub

    Private Sub TextBoxTminx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTminx.TextChanged
        If NumFilter(TextBoxTminx.Text) = "" Then
            TextBoxTminx.Text = CStr(Tminx)
        Else
            Tminx = NumFilter(TextBoxTminx.Text)
        End If
    End Sub

    Private Sub TextBoxTmaxx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTmaxx.TextChanged
        If NumFilter(TextBoxTmaxx.Text) = "" Then
            TextBoxTmaxx.Text = CStr(Tmaxx)
        Else
            Tmaxx = NumFilter(TextBoxTmaxx.Text)
        End If
    End Sub

    Private Sub TextBoxTmaxy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTmaxy.TextChanged
        If NumFilter(TextBoxTmaxy.Text) = "" Then
            TextBoxTmaxy.Text = CStr(Tmaxy)
        Else
            Tmaxy = NumFilter(TextBoxTmaxy.Text)
        End If
    End Sub

    Private Sub TextBoxFmin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFmin.TextChanged
        If NumFilter(TextBoxFmin.Text) = "" Then
            TextBoxFmin.Text = CStr(Fmin)
        Else
            Fmin = NumFilter(TextBoxFmin.Text)
        End If
    End Sub

    Private Sub TextBoxFmaxx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFmaxx.TextChanged
        If NumFilter(TextBoxFmaxx.Text) = "" Then
            TextBoxFmaxx.Text = CStr(Fmaxx)
        Else
            Fmaxx = NumFilter(TextBoxFmaxx.Text)
        End If
    End Sub

    Private Sub TextBoxFmaxy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFmaxy.TextChanged
        If NumFilter(TextBoxFmaxy.Text) = "" Then
            TextBoxFmaxy.Text = CStr(Fmaxy)
        Else
            Fmaxy = NumFilter(TextBoxFmaxy.Text)
        End If
    End Sub

    Private Sub TextBoxTminy_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxTminy.TextChanged
        If NumFilter(TextBoxTminy.Text) = "" Then
            TextBoxTminy.Text = CStr(Tminy)
        Else
            Tminy = NumFilter(TextBoxTminy.Text)
        End If
    End Sub
#End Region

#Region "Testroutinen"
    ''' <summary>
    ''' Four strings go to the service: three fixed values and a command. Execute then runs it with
    ''' Parameter already set.
    ''' </summary>
    Private Sub ButtonTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTest.Click


        Dim parArray(3) As String
        Dim CommandString As String
        Dim service As New AllplService
        Dim vorlage As String = VorlageName & ".xml"
        ' TMPFolder must end with a backslash for the path to form correctly.
        Dim tmpFolder As String = Me.TMPFolder & "xml\"
        service.Name = "IFW_InvokeLibrary"

        parArray(0) = "34000"
        parArray(1) = "4101"
        parArray(2) = "NemAll_NOI_XML_ServerWrapper10"
        ' Each argument is wrapped in single quotes and separated by commas. Example: VorlageName
        ' "Haus" and TMPFolder "C:\Tmp\" give 'import','c:\tmp\xml\','haus.xml' after lowercasing.
        CommandString = "'import','" & tmpFolder & "','" & vorlage & "'"
        ' The whole command is lowercased, including the folder path and the template name.
        CommandString = CommandString.ToLower
        parArray(3) = CommandString
        service.Parameter = parArray
        service.Execute()

    End Sub

    Private Sub Buttontest2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttontest2.Click


        Dim parArray(3) As String
        Dim CommandString As String
        Dim service As New AllplService
        Dim vorlage As String = VorlageName & ".xml"
        Dim tmpFolder As String = Me.TMPFolder & "xml\"
        service.Name = "IFW_InvokeLibrary"

        parArray(0) = "34000"
        parArray(1) = "4101"
        parArray(2) = "NemAll_NOI_XML_ServerWrapper10"
        ' The export command writes to test.xml in the same xml subfolder. Its other quoted fields
        ' are fixed, and the result is lowercased like the import command.
        CommandString = "'export','','','" & tmpFolder & "test.xml','true','false','false','false'"
        CommandString = CommandString.ToLower
        parArray(3) = CommandString
        service.Parameter = parArray
        service.Execute()

    End Sub
#End Region


#Region "Vorlagenauswahl"
    ''' <summary>
    ''' This handler runs on every change of the selected index. It locks the checkboxes the same
    ''' way the XML import does and also disables all ten type radio buttons, leaving their checked
    ''' state alone.
    ''' </summary>
    Private Sub ComboBoxVorlage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxVorlage.SelectedIndexChanged
        CheckBoxFGL.Checked = True
        CheckBoxFGL.Enabled = False

        CheckBoxHPR.Checked = False
        CheckBoxHPR.Enabled = False

        CheckBoxHFU.Checked = False
        CheckBoxHFU.Enabled = False

        CheckBoxHDS.Checked = False
        CheckBoxHDS.Enabled = False

        CheckBoxHZA.Checked = False
        CheckBoxHZA.Enabled = False

        CheckBoxHFB.Checked = False
        CheckBoxHFB.Enabled = False

        CheckBoxVPR.Checked = False
        CheckBoxVPR.Enabled = False

        CheckBoxVFU.Checked = False
        CheckBoxVFU.Enabled = False

        CheckBoxVDS.Checked = False
        CheckBoxVDS.Enabled = False

        CheckBoxVZL.Checked = False
        CheckBoxVZL.Enabled = False

        CheckBoxVZR.Checked = False
        CheckBoxVZR.Enabled = False

        CheckBoxEGL.Checked = False
        CheckBoxEGL.Enabled = False

        CheckBoxEPA.Checked = False
        CheckBoxEPA.Enabled = False

        CheckBoxETL.Checked = False
        CheckBoxETL.Enabled = False

        CheckBoxETR.Checked = False
        CheckBoxETR.Enabled = False

        CheckBoxET2.Checked = False
        CheckBoxET2.Enabled = False

        CheckBoxEFL.Checked = False
        CheckBoxEFL.Enabled = False

        CheckBoxEFR.Checked = False
        CheckBoxEFR.Enabled = False

        CheckBoxEFK.Checked = False
        CheckBoxEFK.Enabled = False

        CheckBoxEFS.Checked = False
        CheckBoxEFS.Enabled = False

        CheckBoxEX.Checked = False
        CheckBoxEX.Enabled = False

        RadioButtonETypGL.Enabled = False
        RadioButtonETypPA.Enabled = False
        RadioButtonETypTL.Enabled = False
        RadioButtonETypTR.Enabled = False
        RadioButtonETypT2.Enabled = False
        RadioButtonETypFL.Enabled = False
        RadioButtonETypFR.Enabled = False
        RadioButtonETypFS.Enabled = False
        RadioButtonETypFK.Enabled = False
        RadioButtonETypX.Enabled = False

        ' Description and preview are shown before ImportFTP runs. kopiereVorlagen comes last and
        ' receives NOI_DB as the import leaves it.
        showFTPDescription()
        showFTPPreview()
        ImportFTP()
        kopiereVorlagen(NOI_DB)

    End Sub

#End Region

End Class
