' Starts the facade modelling form and handles saving and loading of facades and configurations.
' Form1_Load closes the form at the first failed check of registry, language resources, working
' mode, project path or license. It then applies defaults from setzeStartwerte and lets config
' files override them. Next it restores the last session from TMPFolder or builds a new facade,
' and starts a one-shot timer for the work that follows. Facade files go through exportDBasXML and
' importDBasXML. readConfigasXML briefly points RESXconfig at another file so that ReadResX reads
' from it.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Microsoft.Win32
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Wird aufgerufen, wenn OK gedrueckt wurde "

#Region " setzeStartwerte "
    ''' <summary>
    ''' Setzt alle Startwerte im Objekt Fassaden-Modellierer
    ''' </summary>
    Public Sub setzeStartwerte()
        ' Form1_Load runs this after the license check and before leseConfigRessourcen and
        ' ladeConfig, so every value set here is only a fallback that later reads can overwrite.
        EnhancedConfig = False
        SaveLastState = True
        EnableDragDrop = False
        FirstInputPoints = False
        RedrawOnResize = True
        FPositionH = 0
        FPositionV = 0
        FGroesseH = 4
        FGroesseV = 3
        FTeilungH = 4
        FTeilungV = 3

        FFormRechteck = True
        FFormDiagonalL = False
        F_E = -1
        F_U = -1
        F_L = -1
        F_O = -1
        F_R = -1

        FTypV = True

        VTyp = "+---+"
        HTyp = "-----"
        ETyp = "E_GL"

        FTlgGroesseH = 1
        FTlgGroesseV = 1
        FTlgGroesseRestH = 0
        FTlgGroesseRestV = 0
        FTypVopt = False
        FTypV = True
        FTypH = False
        FTypHopt = False
        FTypX = False
        FTypVH = False

        ' Each fix pair starts with the lower or left side set and the opposite side cleared.
        ZFix.U = True
        ZFix.O = False
        SFix.L = True
        SFix.R = False
        EFix.L = True
        EFix.R = False
        EFix.U = True
        EFix.O = False

        EVerbH1 = False
        EVerbH2 = False
        EVerbV1 = False
        EVerbV2 = False

        chkSumme = False
        chkGlobalMatrix = False

        rahmeno = 10
        rahmenl = 35
        rahmenr = 15
        rahmenu = 35

        drwBreiteV = 4
        fugeV = 2
        ' Derived once from the two values above: 4 / 2 + 2 = 4. If drwBreiteV or fugeV change
        ' later, this field keeps its old value until it is computed again.
        drwaktoffsetfeld = drwBreiteV / 2 + fugeV

        ' Three separate tolerances of different sizes (1e-9, 1e-16, 1e-13), kept apart so each
        ' comparison can use its own precision.
        ungenau = 0.000000001
        ungenaum = 0.0000000000000001
        dEspilon = 0.0000000000001
        ExpXML = False
        ImpXML = False
        ' Header and namespace texts for XML output. The declaration names UTF-16, so any writer
        ' that uses it must produce matching bytes.
        xmlVersionNOI = "<?xml version=""1.0"" encoding=""UTF-16""?>"
        XmlKopfNOI = "xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:noi=""NOISchema.xsd"" xmlns=""NOISchema.xsd"" xsi:schemaLocation=""NOISchema.xsd NOISchema.xsd"""
        XmlKopfVB = "xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"""
        AusgabeName = "fassade"
        VorlageName = "vorlage2006"
        offsetx = 0.025
        offsety = 0.025
        ' Each template element name defaults to its own code. readConfigasXML may replace these,
        ' and ladeConfig copies them into the matching TextBoxes.
        strVorlF_GL = "F_GL"
        strVorlH_PR = "H_PR"
        strVorlH_FU = "H_FU"
        strVorlH_DS = "H_DS"
        strVorlH_ZA = "H_ZA"
        strVorlH_FB = "H_FB"
        strVorlV_PR = "V_PR"
        strVorlV_FU = "V_FU"
        strVorlV_DS = "V_DS"
        strVorlV_ZL = "V_ZL"
        strVorlV_ZR = "V_ZR"
        strVorlE_GL = "E_GL"
        strVorlE_PA = "E_PA"
        strVorlE_TL = "E_TL"
        strVorlE_TR = "E_TR"
        strVorlE_T2 = "E_T2"
        strVorlE_FL = "E_FL"
        strVorlE_FR = "E_FR"
        strVorlE_FK = "E_FK"
        strVorlE_FS = "E_FS"
        strVorlE_X = "E_X"

        ' Size limits for profiles, glass, doors and fields. They are shown with two decimals and
        ' can be replaced from the config file.
        HPRmin = 0.1
        HPRmax = 6.0
        VPRmax = 6.0
        VPRmin = 0.1
        EGLmin = 0.15
        EGLmax = 3.0
        EGLverh = 10
        Tminx = 1.0
        Tminy = 2.0
        Tmaxx = 1.5
        Tmaxy = 3.0
        Fmin = 0.2
        Fmaxx = 1.5
        Fmaxy = 2.5

        strlink = "http://www.facade-vendor.example"
        strLinkShop = "http://www.facade-vendor.example"
    End Sub
#End Region

#Region " Form1_Load "
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Application.EnableVisualStyles()
        ' The backing bitmap takes the PictureBox size at load time, and oGrafik draws into it.
        PictureBox1.Image = New Bitmap(PictureBox1.Width, PictureBox1.Height, _
            Imaging.PixelFormat.Format24bppRgb)
        oGrafik = System.Drawing.Graphics.FromImage(PictureBox1.Image)
        oGrafik.Clear(Color.White)

        getETCPathFromRegistry()
        ' Each failed check closes the form and leaves Load at once, so no later step runs on a
        ' missing path or resource.
        If RegReadError = True Then
            MsgBox(strMsgRegReadError, MsgBoxStyle.Critical, strMsgBoxError) : Me.Close()
            Exit Sub
        End If
        ' Here the error has already been reported elsewhere, so the form only closes.
        If (ComFehler) Then
            ' Fehler wird durch Dormerio angezeigt
            Me.Close()
            Exit Sub
        End If
        ' Paths are joined by plain concatenation, so RESFolder must already end with a directory
        ' separator.
        RESXconfig = RESFolder & "cfg.resx"
        RESXlink = RESFolder & holeLinkDateiName(RESFolder, "link")
        RESXdeu = RESFolder & "lang_deu.resx"
        RESXeng = RESFolder & "lang_eng.resx"
        RESXita = RESFolder & "lang_ita.resx"
        RESXfra = RESFolder & "lang_fra.resx"
        RESXspa = RESFolder & "lang_spa.resx"
        RESXhol = RESFolder & "lang_hol.resx"
        RESXung = RESFolder & "lang_ung.resx"
        RESXtch = RESFolder & "lang_tch.resx"
        RESXslk = RESFolder & "lang_slk.resx"
        RESXrus = RESFolder & "lang_rus.resx"
        RESXrum = RESFolder & "lang_rum.resx"
        RESXpol = RESFolder & "lang_pol.resx"
        RESXdan = RESFolder & "lang_dan.resx"
        RESXtrk = RESFolder & "lang_trk.resx"
        RESXbul = RESFolder & "lang_bul.resx"
        RESXhrv = RESFolder & "lang_hrv.resx"
        RESXgrc = RESFolder & "lang_grc.resx"
        RESXser = RESFolder & "lang_ser.resx"
        RESXmak = RESFolder & "lang_mak.resx"
        RESXprt = RESFolder & "lang_prt.resx"
        RESXltu = RESFolder & "lang_ltu.resx"
        RESXlva = RESFolder & "lang_lva.resx"
        RESXest = RESFolder & "lang_est.resx"
        RESXukr = RESFolder & "lang_ukr.resx"
        RESXsvn = RESFolder & "lang_svn.resx"
        RESXswe = RESFolder & "lang_swe.resx"
        RESXfin = RESFolder & "lang_fin.resx"
        RESXnor = RESFolder & "lang_nor.resx"
        writeResources = False
        If writeResources Then
            schreibeTextRessourcen(RESXdeu)
            schreibeTextRessourcen(RESXeng)
            schreibeTextRessourcen(RESXita)
            schreibeTextRessourcen(RESXfra)
            schreibeTextRessourcen(RESXspa)
            schreibeTextRessourcen(RESXhol)
            schreibeTextRessourcen(RESXung)
            schreibeTextRessourcen(RESXtch)
            schreibeTextRessourcen(RESXslk)
            schreibeTextRessourcen(RESXrus)
            schreibeTextRessourcen(RESXrum)
            schreibeTextRessourcen(RESXpol)
            schreibeTextRessourcen(RESXdan)
            schreibeTextRessourcen(RESXtrk)
            schreibeTextRessourcen(RESXbul)
            schreibeTextRessourcen(RESXhrv)
            schreibeTextRessourcen(RESXgrc)
            schreibeTextRessourcen(RESXser)
            schreibeTextRessourcen(RESXmak)
            schreibeTextRessourcen(RESXprt)
            schreibeTextRessourcen(RESXltu)
            schreibeTextRessourcen(RESXlva)
            schreibeTextRessourcen(RESXest)
            schreibeTextRessourcen(RESXukr)
            schreibeTextRessourcen(RESXsvn)
            schreibeTextRessourcen(RESXswe)
            schreibeTextRessourcen(RESXfin)
            schreibeTextRessourcen(RESXnor)
        End If
        ' English texts are set before setzeLanguage so that error boxes shown before the language
        ' file is read still have a message and caption.
        strMsgBoxDormerioNotInstalled = "Dormerio not installed!"
        strMsgBoxError = "Error"
        setzeLanguage()
        ' Checked again because the language step can fail on the registry as well.
        If RegReadError = True Then
            MsgBox(strMsgRegReadError, MsgBoxStyle.Critical, strMsgBoxError) : Me.Close()
            Exit Sub
        End If
        If ReadResXError = True Then
            MsgBox(strMsgReadResXFile, MsgBoxStyle.Critical, strMsgBoxError) : Me.Close()
            Exit Sub
        End If
        ' Texts are read only after setzeLanguage has chosen the language file.
        leseTextRessourcen()
        check_working_modus()
        If (workingModeError) Then ' No Project is open
            Me.Close()
            Exit Sub
        End If
        getNemPathes()
        If ComFehler Then ' Project is not registered
            Me.Close()
            Exit Sub
        End If
        PRJFolder = getNemPrjPath()
        If ComFehler Then ' No current project
            Me.Close()
            Exit Sub
        End If
        ' The folders are created in nesting order: TMPFolder, then xml, then xml\output.
        If Not ExistsDirectory(TMPFolder, False) Then CreateDirectory(TMPFolder)
        If Not ExistsDirectory(TMPFolder & "\xml", False) Then CreateDirectory(TMPFolder & "\xml")
        If Not ExistsDirectory(TMPFolder & "\xml\output", False) Then CreateDirectory(TMPFolder & "\xml\output")
        ' All file dialogs open in the current project folder.
        SaveFileDialogXML.InitialDirectory = PRJFolder
        SaveFileDialogPicture.InitialDirectory = PRJFolder
        OpenFileDialogXML.InitialDirectory = PRJFolder

        If Not getFMLicense() Then
            ' When ComFehler is set, the failure was already reported, so no second box appears.
            If Not ComFehler Then ' message is shown
                MsgBox(strMsgBoxNoLicense, MsgBoxStyle.Critical, Me.Text)
            End If
            ' Closed once Load has returned: a form closed inside its own Load is still shown on Mono.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If

        ' Defaults are set only once startup has passed every check, and before the config reads
        ' below override them.
        setzeStartwerte()

        If writeResources Then schreibeConfigRessourcen()
        leseConfigRessourcen()
        leseLinkRessource()
        ' Without enhanced config, the XML and test controls are hidden and the template name
        ' boxes are locked. With enhanced config, only the description label is hidden.
        If Not EnhancedConfig Then
            LabelDatenbank.Text = strLabelFacadeType
            ButtonTextAnzeige.Visible = False
            RichTextBox1.Visible = False
            ButtonreadNOIXML.Visible = False
            TextBoxVorlage.Visible = False
            LabelXML.Visible = False
            LabelAusgabeDatei.Visible = False
            TextBoxAusgabe.Visible = False
            LabelXML1.Visible = False
            RichTextBoxListe.Visible = False
            ButtonTest.Visible = False
            Buttontest2.Visible = False

            TextBoxFGL.Enabled = False
            TextBoxHPR.Enabled = False
            TextBoxHFU.Enabled = False
            TextBoxHDS.Enabled = False
            TextBoxHZA.Enabled = False
            TextBoxHFB.Enabled = False
            TextBoxVPR.Enabled = False
            TextBoxVFU.Enabled = False
            TextBoxVDS.Enabled = False
            TextBoxVZL.Enabled = False
            TextBoxVZR.Enabled = False
            TextBoxEGL.Enabled = False
            TextBoxEPA.Enabled = False
            TextBoxETL.Enabled = False
            TextBoxETR.Enabled = False
            TextBoxET2.Enabled = False
            TextBoxEFL.Enabled = False
            TextBoxEFR.Enabled = False
            TextBoxEFK.Enabled = False
            TextBoxEFS.Enabled = False
            TextBoxEX.Enabled = False
        Else
            LabelDescription.Visible = False
        End If
        LabelLageInfo.Visible = True
        LabelLageInfoOK.Visible = False

        Dim resFile As New FileInfo(TMPFolder & "previous.fcg")
        Dim resFile2 As New FileInfo(TMPFolder & "previous.fas")
        ' The previous session's config is used only when SaveLastState allows it and the file
        ' exists. Otherwise standard.fcg from RESFolder is loaded.
        If SaveLastState And resFile.Exists Then
            ladeConfig(TMPFolder & "previous.fcg")
        Else
            ladeConfig(RESFolder & "standard.fcg")
        End If

        ' DB leeren
        Positivliste.Clear()
        ' The positive and negative lists and the DB stack start empty for every session.
        Negativliste.Clear()
        DBStack = New ArrayList

        LBFiles.Visible = False
        ButtonCreate.Visible = False

        ' The file list and create button appear only in drag-and-drop mode.
        If EnableDragDrop Then
            ButtonCreate.Visible = True
            LBFiles.Visible = True
            LBFiles.Items.Clear()
            LBFiles.Refresh()
        End If

        ComboBoxVorlage.Items.Clear()
        ' Dir returns the first .ftp file in the language subfolder. Each later Dir() call
        ' continues that search and returns an empty string when done, which ends the loop. For
        ' example, "Standard.ftp" becomes the entry "Standard".
        sfile = Dir(RESFolder & "ftp\" & language & "\*.ftp")
        Do While sfile <> ""
            If Not sfile = "." And Not sfile = ".." Then
                sfile = sfile.Replace(".ftp", "")
                ComboBoxVorlage.Items.Add(sfile)
            End If
            sfile = Dir()
        Loop

        ' At least one template is required, or the form closes.
        If ComboBoxVorlage.Items.Count = 0 Then
            MsgBox(strMsgBoxNoTemplate, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
            Exit Sub
        End If

        ComboBoxVorlage.SelectedIndex = 0

        ' UserCall stays False while setup calls the handlers itself, so they can tell these calls
        ' apart from user actions. It becomes True only near the end of Load.
        UserCall = False

        tmpTlgH = ""
        tmpTlgV = ""

        ' Called directly with Nothing arguments to apply the template that is now selected.
        ComboBoxVorlage_SelectedIndexChanged(Nothing, Nothing)

        ' The two conditions are exact opposites, so either the saved facade is restored or a new
        ' one is built, never both.
        If SaveLastState And resFile2.Exists Then
            ladeFassade(TMPFolder & "previous.fas")
        End If

        If Not SaveLastState Or Not resFile2.Exists Then
            ' DrawDB zuruecksetzen
            drwDB.Clear()
            drwAktElements.Add(0)

            ' Fassade erzeugen
            erzeugeFassade()
            optimiereDB()
            Zeichne(FassadeDB)
        End If

        RadioButtonFassade_Click(Nothing, Nothing)

        ' Even after previous.fas was loaded under its own name, the title is reset to an untitled
        ' name with the "*" unsaved marker.
        DateiPath = ""
        Dateiname = strUnbenannt + ".fas"
        strsaved = "*"
        Me.Text = strReadResX("FormText") + " - " + Dateiname + " " + strsaved

        ' The first undo snapshot holds the start state, so the undo button stays disabled until a
        ' later change.
        speichereAktuellenStand(FassadeDB)
        ButtonRueckgaengig.Enabled = False

        ausgabeListe(FassadeDB)

        LabelProgress.Text = strProgressTextFertig
        LabelProgress.Refresh()
        PictureBox1.Refresh()

        Drawing = True

        Me.Visible = True
        ETypgeaendert = False
        FTypgeaendert = False

        UserCall = True

        ' A 10 ms one-shot timer lets Timer1_Tick run its work after Load has finished and the
        ' form is visible.
        Timer1.Interval = 10
        Timer1.Enabled = True
        Timer1.Start()

        fokus = ButtonOK.Focus

    End Sub
#End Region

#Region " Timer1_Tick "
    ''' <summary>
    ''' Timer-Event
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' With FirstInputPoints, points are fetched with UserCall set to True, the resulting sizes
        ' are shown, and chkGlobalMatrix is set. UserCall is then reset before apply runs.
        If FirstInputPoints Then
            UserCall = True
            holePunkte()
            ' The numeric sizes are converted to text implicitly on assignment.
            TextBoxEGroesseH.Text = FGroesseH
            TextBoxEGroesseV.Text = FGroesseV
            chkGlobalMatrix = True
            UserCall = False

            If SaveLastState Then
                ButtonApply_Click(Nothing, Nothing)
            End If
        End If
        ' Stopping here makes the tick run only once per Start.
        Timer1.Stop()
        Timer1.Enabled = False
        fokus = ButtonOK.Focus
    End Sub
#End Region

#Region " speichereFassade "
    ''' <summary>
    ''' If the export fails, the error is shown and the method returns before name, path or title
    ''' change, so the facade still counts as unsaved.
    ''' </summary>
    Public Sub speichereFassade(ByVal FFileName As String)
        Try
            exportDBasXML(FFileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, strMsgBoxError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Dateiname = System.IO.Path.GetFileName(FFileName)
        DateiPath = System.IO.Path.GetDirectoryName(FFileName)
        strsaved = ""
        Me.Text = strReadResX("FormText") + " - " + Dateiname + " " + strsaved
    End Sub
#End Region

#Region " ladeFassade "
    ''' <summary>
    ''' If the import fails, the method returns before any name, title or drawing update, so the
    ''' form keeps its earlier state.
    ''' </summary>
    Public Sub ladeFassade(ByVal FFileName As String)
        Try
            importDBasXML(FFileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, strMsgBoxError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Dateiname = System.IO.Path.GetFileName(FFileName)
        DateiPath = System.IO.Path.GetDirectoryName(FFileName)
        strsaved = ""
        Me.Text = strReadResX("FormText") + " - " + Dateiname + " " + strsaved
        ' Points are merged right after import, before elements are marked active and drawn.
        verschmelzePunkte(FassadeDB, False)

        ' aktuelle Hintergrundelemente aktualisieren
        drwAktElements.Clear()
        Dim i As Integer
        For i = 0 To FassadeDB.E.Count - 1
            FassadeDB.E(i).aktiv = False
        Next
        Dim k As Integer = 0
        aktDrwKat(k)
        ' Elemente, die aktiv sein sollen entsprechend einsetzen
        For i = 0 To drwAktElements.Count - 1
            k = drwAktElements(i)
            FassadeDB.E(k).aktiv = True
        Next

        ' The drawing and the output list are refreshed only after the active flags are set.
        Zeichne(FassadeDB)

        ausgabeListe(FassadeDB)

        LabelProgress.Text = strProgressTextFertig
        LabelProgress.Refresh()

    End Sub
#End Region

#Region " speichereConfig "
    Public Sub speichereConfig(ByVal CfgFileName As String)
        Try
            ' Write errors are shown with a fixed "Error" caption and are not passed on to the
            ' caller.
            writeConfigasXML(CfgFileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " ladeConfig "
    Public Sub ladeConfig(ByVal CfgFileName As String)
        ' The TextBoxes are filled again here because readConfigasXML skips that step when it
        ' fails. This way they always show the current field values, which are the defaults if the
        ' read failed.
        readConfigasXML(CfgFileName)
        TextBoxVorlage.Text = VorlageName
        TextBoxAusgabe.Text = AusgabeName
        TextBoxFGL.Text = strVorlF_GL
        TextBoxHPR.Text = strVorlH_PR
        TextBoxHFU.Text = strVorlH_FU
        TextBoxHDS.Text = strVorlH_DS
        TextBoxHZA.Text = strVorlH_ZA
        TextBoxHFB.Text = strVorlH_FB
        TextBoxVPR.Text = strVorlV_PR
        TextBoxVFU.Text = strVorlV_FU
        TextBoxVDS.Text = strVorlV_DS
        TextBoxVZL.Text = strVorlV_ZL
        TextBoxVZR.Text = strVorlV_ZR
        TextBoxEGL.Text = strVorlE_GL
        TextBoxEPA.Text = strVorlE_PA
        TextBoxETL.Text = strVorlE_TL
        TextBoxETR.Text = strVorlE_TR
        TextBoxET2.Text = strVorlE_T2
        TextBoxEFL.Text = strVorlE_FL
        TextBoxEFR.Text = strVorlE_FR
        TextBoxEFK.Text = strVorlE_FK
        TextBoxEFS.Text = strVorlE_FS
        TextBoxEX.Text = strVorlE_X
        TextBoxHPRmin.Text = HPRmin.ToString("0.00")
        TextBoxHPRmax.Text = HPRmax.ToString("0.00")
        TextBoxVPRmax.Text = VPRmax.ToString("0.00")
        TextBoxVPRmin.Text = VPRmin.ToString("0.00")
        TextBoxEGLmin.Text = EGLmin.ToString("0.00")
        TextBoxEGLmax.Text = EGLmax.ToString("0.00")
        TextBoxEGLVerh.Text = EGLverh.ToString("00")
        TextBoxTminx.Text = Tminx.ToString("0.00")
        TextBoxTminy.Text = Tminy.ToString("0.00")
        TextBoxTmaxx.Text = Tmaxx.ToString("0.00")
        TextBoxTmaxy.Text = Tmaxy.ToString("0.00")
        TextBoxFmin.Text = Fmin.ToString("0.00")
        TextBoxFmaxx.Text = Fmaxx.ToString("0.00")
        TextBoxFmaxy.Text = Fmaxy.ToString("0.00")
        TextBoxOffsetx.Text = offsetx.ToString("0.000")
        TextBoxOffsety.Text = offsety.ToString("0.000")
    End Sub
#End Region

#End Region

#Region " readConfigasXML "
    Public Sub readConfigasXML(ByVal xmlFileName As String)
        ' ReadResX reads from RESXconfig, so it is pointed at the given file for the duration of
        ' the read. The old path is restored on both success and failure.
        Dim tmp As String = RESXconfig
        RESXconfig = xmlFileName
        Try
            AusgabeName = ReadResX("AusgabeName")
            VorlageName = ReadResX("VorlageName")
            strVorlF_GL = ReadResX("strVorlF_GL")
            strVorlH_PR = ReadResX("strVorlH_PR")
            strVorlH_FU = ReadResX("strVorlH_FU")
            strVorlH_DS = ReadResX("strVorlH_DS")
            strVorlH_ZA = ReadResX("strVorlH_ZA")
            strVorlH_FB = ReadResX("strVorlH_FB")
            strVorlV_PR = ReadResX("strVorlV_PR")
            strVorlV_FU = ReadResX("strVorlV_FU")
            strVorlV_DS = ReadResX("strVorlV_DS")
            strVorlV_ZL = ReadResX("strVorlV_ZL")
            strVorlV_ZR = ReadResX("strVorlV_ZR")
            strVorlE_GL = ReadResX("strVorlE_GL")
            strVorlE_PA = ReadResX("strVorlE_PA")
            strVorlE_TL = ReadResX("strVorlE_TL")
            strVorlE_TR = ReadResX("strVorlE_TR")
            strVorlE_T2 = ReadResX("strVorlE_T2")
            strVorlE_FL = ReadResX("strVorlE_FL")
            strVorlE_FR = ReadResX("strVorlE_FR")
            strVorlE_FK = ReadResX("strVorlE_FK")
            strVorlE_FS = ReadResX("strVorlE_FS")
            strVorlE_X = ReadResX("strVorlE_X")

            ' CDbl parses with the current culture, so the decimal separator in the file must
            ' match it. If a key is missing or cannot be parsed, the values read before it stay
            ' updated, the later ones keep their old values, and the TextBoxes are not updated
            ' here.
            HPRmin = CDbl(ReadResX("HPRmin"))
            HPRmax = CDbl(ReadResX("HPRmax"))
            VPRmax = CDbl(ReadResX("VPRmax"))
            VPRmin = CDbl(ReadResX("VPRmin"))
            EGLmin = CDbl(ReadResX("EGLmin"))
            EGLmax = CDbl(ReadResX("EGLmax"))
            ' EGLverh is read as a number but shown with format "00", so 10 shows as "10" and 7 as
            ' "07".
            EGLverh = CDbl(ReadResX("EGLverh"))
            Tminx = CDbl(ReadResX("Tminx"))
            Tminy = CDbl(ReadResX("Tminy"))
            Tmaxx = CDbl(ReadResX("Tmaxx"))
            Tmaxy = CDbl(ReadResX("Tmaxy"))
            Fmin = CDbl(ReadResX("Fmin"))
            Fmaxx = CDbl(ReadResX("Fmaxx"))
            Fmaxy = CDbl(ReadResX("Fmaxy"))


            offsetx = CDbl(ReadResX("offsetx"))
            offsety = CDbl(ReadResX("offsety"))

            TextBoxVorlage.Text = VorlageName
            TextBoxAusgabe.Text = AusgabeName

            TextBoxFGL.Text = strVorlF_GL
            TextBoxHPR.Text = strVorlH_PR
            TextBoxHFU.Text = strVorlH_FU
            TextBoxHDS.Text = strVorlH_DS
            TextBoxHZA.Text = strVorlH_ZA
            TextBoxHFB.Text = strVorlH_FB
            TextBoxVPR.Text = strVorlV_PR
            TextBoxVFU.Text = strVorlV_FU
            TextBoxVDS.Text = strVorlV_DS
            TextBoxVZL.Text = strVorlV_ZL
            TextBoxVZR.Text = strVorlV_ZR
            TextBoxEGL.Text = strVorlE_GL
            TextBoxEPA.Text = strVorlE_PA
            TextBoxETL.Text = strVorlE_TL
            TextBoxETR.Text = strVorlE_TR
            TextBoxET2.Text = strVorlE_T2
            TextBoxEFL.Text = strVorlE_FL
            TextBoxEFR.Text = strVorlE_FR
            TextBoxEFK.Text = strVorlE_FK
            TextBoxEFS.Text = strVorlE_FS
            TextBoxEX.Text = strVorlE_X
            ' Limits are shown with two decimals, for example 0.1 as "0.10". Offsets are shown
            ' with three, for example 0.025 as "0.025".
            TextBoxHPRmin.Text = HPRmin.ToString("0.00")
            TextBoxHPRmax.Text = HPRmax.ToString("0.00")
            TextBoxVPRmax.Text = VPRmax.ToString("0.00")
            TextBoxVPRmin.Text = VPRmin.ToString("0.00")
            TextBoxEGLmin.Text = EGLmin.ToString("0.00")
            TextBoxEGLmax.Text = EGLmax.ToString("0.00")
            TextBoxEGLVerh.Text = EGLverh.ToString("00")
            TextBoxTminx.Text = Tminx.ToString("0.00")
            TextBoxTminy.Text = Tminy.ToString("0.00")
            TextBoxTmaxx.Text = Tmaxx.ToString("0.00")
            TextBoxTmaxy.Text = Tmaxy.ToString("0.00")
            TextBoxFmin.Text = Fmin.ToString("0.00")
            TextBoxFmaxx.Text = Fmaxx.ToString("0.00")
            TextBoxFmaxy.Text = Fmaxy.ToString("0.00")
            TextBoxOffsetx.Text = offsetx.ToString("0.000")
            TextBoxOffsety.Text = offsety.ToString("0.000")
            ' Restored inside Try as well as in Catch, so the global config path is back on every
            ' exit.
            RESXconfig = tmp
        Catch ex As Exception
            ' XML-File not read
            RESXconfig = tmp
        End Try
    End Sub
#End Region

End Class
