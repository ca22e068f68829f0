Option Strict Off
Option Explicit On 

Imports Skybound.VisualStyles

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Fassadenmodellierer))
        Me.PanelSeite = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.RadioButtonkV = New System.Windows.Forms.RadioButton
        Me.RadioButtonScV = New System.Windows.Forms.RadioButton
        Me.RadioButtonRaster = New System.Windows.Forms.RadioButton
        Me.CheckBoxSumme = New System.Windows.Forms.CheckBox
        Me.RadioButtonSpalte = New System.Windows.Forms.RadioButton
        Me.RadioButtonZeile = New System.Windows.Forms.RadioButton
        Me.RadioButtonFassade = New System.Windows.Forms.RadioButton
        Me.RadioButtonFeld = New System.Windows.Forms.RadioButton
        Me.ButtonRueckgaengig = New System.Windows.Forms.Button
        Me.ButtonNeuzeichnen = New System.Windows.Forms.Button
        Me.ButtonApply = New System.Windows.Forms.Button
        Me.CheckBoxZS = New System.Windows.Forms.CheckBox
        Me.ButtonShowCritical = New System.Windows.Forms.Button
        Me.CheckBoxFeldNr = New System.Windows.Forms.CheckBox
        Me.CheckBoxDrwHVNr = New System.Windows.Forms.CheckBox
        Me.ButtonFGroessePick = New System.Windows.Forms.Button
        Me.ButtonFGroesseUebernehmen = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MenuItemClose = New System.Windows.Forms.MenuItem
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItemDatei = New System.Windows.Forms.MenuItem
        Me.MenuItemNeu = New System.Windows.Forms.MenuItem
        Me.MenuItemOpen = New System.Windows.Forms.MenuItem
        Me.MenuItemSave1 = New System.Windows.Forms.MenuItem
        Me.MenuItemSave = New System.Windows.Forms.MenuItem
        Me.MenuItemSavePicture = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItemHilfe = New System.Windows.Forms.MenuItem
        Me.MenuItemHelpContent = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItemVersion = New System.Windows.Forms.MenuItem
        Me.PanelElement = New System.Windows.Forms.Panel
        Me.GroupBoxVHElemente = New System.Windows.Forms.GroupBox
        Me.CheckBoxEL = New System.Windows.Forms.CheckBox
        Me.CheckBoxER = New System.Windows.Forms.CheckBox
        Me.CheckBoxEU = New System.Windows.Forms.CheckBox
        Me.CheckBoxEO = New System.Windows.Forms.CheckBox
        Me.GroupBoxFixH = New System.Windows.Forms.GroupBox
        Me.PanelFixV = New System.Windows.Forms.Panel
        Me.RadioButtonEFixU = New System.Windows.Forms.RadioButton
        Me.RadioButtonEFixO = New System.Windows.Forms.RadioButton
        Me.PanelFixH = New System.Windows.Forms.Panel
        Me.RadioButtonEFixL = New System.Windows.Forms.RadioButton
        Me.RadioButtonEFixR = New System.Windows.Forms.RadioButton
        Me.GroupBoxEPosition = New System.Windows.Forms.GroupBox
        Me.PanelPositionH = New System.Windows.Forms.Panel
        Me.LabelEPositionH = New System.Windows.Forms.Label
        Me.NumericUpDownEPositionH = New System.Windows.Forms.NumericUpDown
        Me.PanelPositionV = New System.Windows.Forms.Panel
        Me.LabelEPositionV = New System.Windows.Forms.Label
        Me.NumericUpDownEPositionV = New System.Windows.Forms.NumericUpDown
        Me.GroupEGroesse = New System.Windows.Forms.GroupBox
        Me.PanelGroesseH = New System.Windows.Forms.Panel
        Me.LabelEGroesseH = New System.Windows.Forms.Label
        Me.TextBoxEGroesseH = New System.Windows.Forms.TextBox
        Me.CheckBoxEqualH = New System.Windows.Forms.CheckBox
        Me.PanelGroesseV = New System.Windows.Forms.Panel
        Me.LabelEGroesseV = New System.Windows.Forms.Label
        Me.TextBoxEGroesseV = New System.Windows.Forms.TextBox
        Me.CheckBoxEqualV = New System.Windows.Forms.CheckBox
        Me.GroupBoxETeilung = New System.Windows.Forms.GroupBox
        Me.PanelTeilungH = New System.Windows.Forms.Panel
        Me.LabelETeilungH = New System.Windows.Forms.Label
        Me.NumericUpDownETeilungH = New System.Windows.Forms.NumericUpDown
        Me.TextBoxTeilungsGroesseH = New System.Windows.Forms.TextBox
        Me.RadioButtonHTeilungAE = New System.Windows.Forms.RadioButton
        Me.RadioButtonHTeilungA = New System.Windows.Forms.RadioButton
        Me.RadioButtonHTeilungM = New System.Windows.Forms.RadioButton
        Me.RadioButtonHTeilungE = New System.Windows.Forms.RadioButton
        Me.TextBoxTeilungRestH = New System.Windows.Forms.TextBox
        Me.PanelTeilungV = New System.Windows.Forms.Panel
        Me.LabelETeilungV = New System.Windows.Forms.Label
        Me.NumericUpDownETeilungV = New System.Windows.Forms.NumericUpDown
        Me.TextBoxTeilungsGroesseV = New System.Windows.Forms.TextBox
        Me.RadioButtonVTeilungAE = New System.Windows.Forms.RadioButton
        Me.RadioButtonVTeilungA = New System.Windows.Forms.RadioButton
        Me.RadioButtonVTeilungM = New System.Windows.Forms.RadioButton
        Me.RadioButtonVTeilungE = New System.Windows.Forms.RadioButton
        Me.TextBoxTeilungRestV = New System.Windows.Forms.TextBox
        Me.GroupBoxEVerbindung = New System.Windows.Forms.GroupBox
        Me.RadioButtonEVerbH1 = New System.Windows.Forms.RadioButton
        Me.RadioButtonEVerbH2 = New System.Windows.Forms.RadioButton
        Me.RadioButtonEVerbV1 = New System.Windows.Forms.RadioButton
        Me.RadioButtonEVerbV2 = New System.Windows.Forms.RadioButton
        Me.GroupBoxElTyp = New System.Windows.Forms.GroupBox
        Me.RadioButtonETypGL = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypFR = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypFL = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypTR = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypFK = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypTL = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypT2 = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypX = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypFS = New System.Windows.Forms.RadioButton
        Me.RadioButtonETypPA = New System.Windows.Forms.RadioButton
        Me.GroupBoxFTyp = New System.Windows.Forms.GroupBox
        Me.RadioButtonFTypV = New System.Windows.Forms.RadioButton
        Me.RadioButtonFTypx = New System.Windows.Forms.RadioButton
        Me.RadioButtonFTypVopt = New System.Windows.Forms.RadioButton
        Me.RadioButtonFTypH = New System.Windows.Forms.RadioButton
        Me.RadioButtonFTypHopt = New System.Windows.Forms.RadioButton
        Me.RadioButtonFTypVH = New System.Windows.Forms.RadioButton
        Me.SaveFileDialogPicture = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialogXML = New System.Windows.Forms.OpenFileDialog
        Me.ButtonAbbrechen = New System.Windows.Forms.Button
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageGeometrie = New System.Windows.Forms.TabPage
        Me.ButtonOpen = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.ButtonEinlesenausCAD = New System.Windows.Forms.Button
        Me.LabelProgress = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.LBFiles = New System.Windows.Forms.ListBox
        Me.ButtonCreate = New System.Windows.Forms.Button
        Me.ButtonResetFassade = New System.Windows.Forms.Button
        Me.LabelLageInfoOK = New System.Windows.Forms.Label
        Me.LabelLageInfo = New System.Windows.Forms.Label
        Me.ButtonRekonstrAusAttr = New System.Windows.Forms.Button
        Me.TabPageElemente = New System.Windows.Forms.TabPage
        Me.LabelDescription = New System.Windows.Forms.Label
        Me.LabelFTPPreview = New System.Windows.Forms.Label
        Me.ComboBoxVorlage = New System.Windows.Forms.ComboBox
        Me.ButtonTest = New System.Windows.Forms.Button
        Me.GroupBoxFassade = New System.Windows.Forms.GroupBox
        Me.CheckBoxFGL = New System.Windows.Forms.CheckBox
        Me.TextBoxFGL = New System.Windows.Forms.TextBox
        Me.ListViewFassade = New System.Windows.Forms.ListView
        Me.FassadeFelder = New System.Windows.Forms.ColumnHeader
        Me.FassadeGroesseH = New System.Windows.Forms.ColumnHeader
        Me.FassadeGroesseV = New System.Windows.Forms.ColumnHeader
        Me.FassadeFlaeche = New System.Windows.Forms.ColumnHeader
        Me.Labelmin = New System.Windows.Forms.Label
        Me.Labelmax = New System.Windows.Forms.Label
        Me.ButtonTextAnzeige = New System.Windows.Forms.Button
        Me.RichTextBoxListe = New System.Windows.Forms.RichTextBox
        Me.LabelStatistik = New System.Windows.Forms.Label
        Me.ButtonreadNOIXML = New System.Windows.Forms.Button
        Me.TextBoxVorlage = New System.Windows.Forms.TextBox
        Me.LabelAusgabeDatei = New System.Windows.Forms.Label
        Me.TextBoxAusgabe = New System.Windows.Forms.TextBox
        Me.LabelXML = New System.Windows.Forms.Label
        Me.LabelXML1 = New System.Windows.Forms.Label
        Me.LabelDatenbank = New System.Windows.Forms.Label
        Me.ButtonResetConfig = New System.Windows.Forms.Button
        Me.ButtonLoadTab2 = New System.Windows.Forms.Button
        Me.ButtonSaveTab2 = New System.Windows.Forms.Button
        Me.LabelPunkteing = New System.Windows.Forms.Label
        Me.LabelOffsetx = New System.Windows.Forms.Label
        Me.TextBoxOffsetx = New System.Windows.Forms.TextBox
        Me.LabelOffsety = New System.Windows.Forms.Label
        Me.TextBoxOffsety = New System.Windows.Forms.TextBox
        Me.LabelFasElemente = New System.Windows.Forms.Label
        Me.LabelAbmessung = New System.Windows.Forms.Label
        Me.LabelCode = New System.Windows.Forms.Label
        Me.GroupBoxFElemente = New System.Windows.Forms.GroupBox
        Me.TextBoxEGL = New System.Windows.Forms.TextBox
        Me.TextBoxETL = New System.Windows.Forms.TextBox
        Me.TextBoxEFL = New System.Windows.Forms.TextBox
        Me.TextBoxEFR = New System.Windows.Forms.TextBox
        Me.CheckBoxETL = New System.Windows.Forms.CheckBox
        Me.CheckBoxEFL = New System.Windows.Forms.CheckBox
        Me.CheckBoxEFR = New System.Windows.Forms.CheckBox
        Me.CheckBoxETR = New System.Windows.Forms.CheckBox
        Me.CheckBoxEGL = New System.Windows.Forms.CheckBox
        Me.TextBoxETR = New System.Windows.Forms.TextBox
        Me.CheckBoxET2 = New System.Windows.Forms.CheckBox
        Me.TextBoxET2 = New System.Windows.Forms.TextBox
        Me.CheckBoxEFK = New System.Windows.Forms.CheckBox
        Me.TextBoxEFK = New System.Windows.Forms.TextBox
        Me.Labelklammer1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBoxTminx = New System.Windows.Forms.TextBox
        Me.TextBoxTmaxx = New System.Windows.Forms.TextBox
        Me.TextBoxFmin = New System.Windows.Forms.TextBox
        Me.TextBoxFmaxx = New System.Windows.Forms.TextBox
        Me.TextBoxEGLmin = New System.Windows.Forms.TextBox
        Me.TextBoxEGLmax = New System.Windows.Forms.TextBox
        Me.TextBoxEGLVerh = New System.Windows.Forms.TextBox
        Me.LabelVerh = New System.Windows.Forms.Label
        Me.TextBoxTmaxy = New System.Windows.Forms.TextBox
        Me.Labelxy3 = New System.Windows.Forms.Label
        Me.Labelx1 = New System.Windows.Forms.Label
        Me.Labely1 = New System.Windows.Forms.Label
        Me.Labelx2 = New System.Windows.Forms.Label
        Me.TextBoxFmaxy = New System.Windows.Forms.TextBox
        Me.Labely2 = New System.Windows.Forms.Label
        Me.TextBoxTminy = New System.Windows.Forms.TextBox
        Me.CheckBoxEPA = New System.Windows.Forms.CheckBox
        Me.TextBoxEPA = New System.Windows.Forms.TextBox
        Me.CheckBoxEFS = New System.Windows.Forms.CheckBox
        Me.TextBoxEFS = New System.Windows.Forms.TextBox
        Me.CheckBoxEX = New System.Windows.Forms.CheckBox
        Me.TextBoxEX = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ListViewFelder = New System.Windows.Forms.ListView
        Me.EAnzahl = New System.Windows.Forms.ColumnHeader
        Me.FeldGroesseH = New System.Windows.Forms.ColumnHeader
        Me.FeldGroesseV = New System.Windows.Forms.ColumnHeader
        Me.FeldFlaeche = New System.Windows.Forms.ColumnHeader
        Me.FeldElementTyp = New System.Windows.Forms.ColumnHeader
        Me.GroupBoxHElemente = New System.Windows.Forms.GroupBox
        Me.Labelxy1 = New System.Windows.Forms.Label
        Me.Labelklammer = New System.Windows.Forms.Label
        Me.CheckBoxHPR = New System.Windows.Forms.CheckBox
        Me.TextBoxHPR = New System.Windows.Forms.TextBox
        Me.TextBoxHFU = New System.Windows.Forms.TextBox
        Me.TextBoxHDS = New System.Windows.Forms.TextBox
        Me.TextBoxHZA = New System.Windows.Forms.TextBox
        Me.TextBoxHFB = New System.Windows.Forms.TextBox
        Me.CheckBoxHFU = New System.Windows.Forms.CheckBox
        Me.CheckBoxHDS = New System.Windows.Forms.CheckBox
        Me.CheckBoxHZA = New System.Windows.Forms.CheckBox
        Me.CheckBoxHFB = New System.Windows.Forms.CheckBox
        Me.TextBoxHPRmin = New System.Windows.Forms.TextBox
        Me.TextBoxHPRmax = New System.Windows.Forms.TextBox
        Me.ListViewHElemente = New System.Windows.Forms.ListView
        Me.HAnzahl = New System.Windows.Forms.ColumnHeader
        Me.HLaenge = New System.Windows.Forms.ColumnHeader
        Me.HElementTyp = New System.Windows.Forms.ColumnHeader
        Me.GroupBoxVElemente = New System.Windows.Forms.GroupBox
        Me.CheckBoxVPR = New System.Windows.Forms.CheckBox
        Me.TextBoxVPR = New System.Windows.Forms.TextBox
        Me.TextBoxVFU = New System.Windows.Forms.TextBox
        Me.TextBoxVDS = New System.Windows.Forms.TextBox
        Me.TextBoxVZL = New System.Windows.Forms.TextBox
        Me.CheckBoxVFU = New System.Windows.Forms.CheckBox
        Me.CheckBoxVDS = New System.Windows.Forms.CheckBox
        Me.CheckBoxVZL = New System.Windows.Forms.CheckBox
        Me.CheckBoxVZR = New System.Windows.Forms.CheckBox
        Me.TextBoxVZR = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxVPRmin = New System.Windows.Forms.TextBox
        Me.TextBoxVPRmax = New System.Windows.Forms.TextBox
        Me.Labelxy2 = New System.Windows.Forms.Label
        Me.ListViewVElemente = New System.Windows.Forms.ListView
        Me.VAnzahl = New System.Windows.Forms.ColumnHeader
        Me.VLaenge = New System.Windows.Forms.ColumnHeader
        Me.VElementTyp = New System.Windows.Forms.ColumnHeader
        Me.Buttontest2 = New System.Windows.Forms.Button
        Me.VisualStyleLinkLabel1 = New Skybound.VisualStyles.VisualStyleLinkLabel
        Me.ButtonInternetShop = New System.Windows.Forms.Button
        Me.SaveFileDialogXML = New System.Windows.Forms.SaveFileDialog
        Me.VisualStyleProvider1 = New Skybound.VisualStyles.VisualStyleProvider
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.OpenFileDialogCfg = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialogCfg = New System.Windows.Forms.SaveFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.PanelSeite.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelElement.SuspendLayout()
        Me.GroupBoxVHElemente.SuspendLayout()
        Me.GroupBoxFixH.SuspendLayout()
        Me.PanelFixV.SuspendLayout()
        Me.PanelFixH.SuspendLayout()
        Me.GroupBoxEPosition.SuspendLayout()
        Me.PanelPositionH.SuspendLayout()
        CType(Me.NumericUpDownEPositionH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPositionV.SuspendLayout()
        CType(Me.NumericUpDownEPositionV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupEGroesse.SuspendLayout()
        Me.PanelGroesseH.SuspendLayout()
        Me.PanelGroesseV.SuspendLayout()
        Me.GroupBoxETeilung.SuspendLayout()
        Me.PanelTeilungH.SuspendLayout()
        CType(Me.NumericUpDownETeilungH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTeilungV.SuspendLayout()
        CType(Me.NumericUpDownETeilungV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxEVerbindung.SuspendLayout()
        Me.GroupBoxElTyp.SuspendLayout()
        Me.GroupBoxFTyp.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageGeometrie.SuspendLayout()
        Me.TabPageElemente.SuspendLayout()
        Me.GroupBoxFassade.SuspendLayout()
        Me.GroupBoxFElemente.SuspendLayout()
        Me.GroupBoxHElemente.SuspendLayout()
        Me.GroupBoxVElemente.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelSeite
        '
        Me.PanelSeite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelSeite.Controls.Add(Me.Panel1)
        Me.PanelSeite.Controls.Add(Me.CheckBoxSumme)
        Me.PanelSeite.Controls.Add(Me.RadioButtonSpalte)
        Me.PanelSeite.Controls.Add(Me.RadioButtonZeile)
        Me.PanelSeite.Controls.Add(Me.RadioButtonFassade)
        Me.PanelSeite.Controls.Add(Me.RadioButtonFeld)
        Me.PanelSeite.Controls.Add(Me.ButtonRueckgaengig)
        Me.PanelSeite.Controls.Add(Me.ButtonNeuzeichnen)
        Me.PanelSeite.Controls.Add(Me.ButtonApply)
        Me.PanelSeite.Controls.Add(Me.CheckBoxZS)
        Me.PanelSeite.Controls.Add(Me.ButtonShowCritical)
        Me.PanelSeite.Controls.Add(Me.CheckBoxFeldNr)
        Me.PanelSeite.Controls.Add(Me.CheckBoxDrwHVNr)
        Me.PanelSeite.Location = New System.Drawing.Point(4, 4)
        Me.PanelSeite.Name = "PanelSeite"
        Me.PanelSeite.Size = New System.Drawing.Size(48, 537)
        Me.PanelSeite.TabIndex = 0
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelSeite, True)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RadioButtonkV)
        Me.Panel1.Controls.Add(Me.RadioButtonScV)
        Me.Panel1.Controls.Add(Me.RadioButtonRaster)
        Me.Panel1.Location = New System.Drawing.Point(4, 244)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(36, 84)
        Me.Panel1.TabIndex = 6
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Panel1, True)
        '
        'RadioButtonkV
        '
        Me.RadioButtonkV.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonkV.Checked = True
        Me.RadioButtonkV.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.RadioButtonkV.Image = CType(resources.GetObject("RadioButtonkV.Image"), System.Drawing.Image)
        Me.RadioButtonkV.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.RadioButtonkV.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonkV.Location = New System.Drawing.Point(4, 28)
        Me.RadioButtonkV.Name = "RadioButtonkV"
        Me.RadioButtonkV.Size = New System.Drawing.Size(26, 26)
        Me.RadioButtonkV.TabIndex = 1
        Me.RadioButtonkV.TabStop = True
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonkV, True)
        '
        'RadioButtonScV
        '
        Me.RadioButtonScV.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonScV.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.RadioButtonScV.Image = CType(resources.GetObject("RadioButtonScV.Image"), System.Drawing.Image)
        Me.RadioButtonScV.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonScV.Location = New System.Drawing.Point(4, 0)
        Me.RadioButtonScV.Name = "RadioButtonScV"
        Me.RadioButtonScV.Size = New System.Drawing.Size(26, 26)
        Me.RadioButtonScV.TabIndex = 0
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonScV, True)
        '
        'RadioButtonRaster
        '
        Me.RadioButtonRaster.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonRaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.RadioButtonRaster.Image = CType(resources.GetObject("RadioButtonRaster.Image"), System.Drawing.Image)
        Me.RadioButtonRaster.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonRaster.Location = New System.Drawing.Point(4, 56)
        Me.RadioButtonRaster.Name = "RadioButtonRaster"
        Me.RadioButtonRaster.Size = New System.Drawing.Size(26, 26)
        Me.RadioButtonRaster.TabIndex = 2
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonRaster, True)
        '
        'CheckBoxSumme
        '
        Me.CheckBoxSumme.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxSumme.Image = CType(resources.GetObject("CheckBoxSumme.Image"), System.Drawing.Image)
        Me.CheckBoxSumme.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxSumme.Location = New System.Drawing.Point(8, 188)
        Me.CheckBoxSumme.Name = "CheckBoxSumme"
        Me.CheckBoxSumme.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxSumme.TabIndex = 4
        Me.CheckBoxSumme.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxSumme, True)
        '
        'RadioButtonSpalte
        '
        Me.RadioButtonSpalte.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonSpalte.Image = CType(resources.GetObject("RadioButtonSpalte.Image"), System.Drawing.Image)
        Me.RadioButtonSpalte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonSpalte.Location = New System.Drawing.Point(0, 92)
        Me.RadioButtonSpalte.Name = "RadioButtonSpalte"
        Me.RadioButtonSpalte.Size = New System.Drawing.Size(44, 44)
        Me.RadioButtonSpalte.TabIndex = 2
        Me.RadioButtonSpalte.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonSpalte, True)
        '
        'RadioButtonZeile
        '
        Me.RadioButtonZeile.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonZeile.Image = CType(resources.GetObject("RadioButtonZeile.Image"), System.Drawing.Image)
        Me.RadioButtonZeile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonZeile.Location = New System.Drawing.Point(0, 46)
        Me.RadioButtonZeile.Name = "RadioButtonZeile"
        Me.RadioButtonZeile.Size = New System.Drawing.Size(44, 44)
        Me.RadioButtonZeile.TabIndex = 1
        Me.RadioButtonZeile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonZeile, True)
        '
        'RadioButtonFassade
        '
        Me.RadioButtonFassade.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonFassade.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButtonFassade.Checked = True
        Me.RadioButtonFassade.Image = CType(resources.GetObject("RadioButtonFassade.Image"), System.Drawing.Image)
        Me.RadioButtonFassade.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonFassade.Location = New System.Drawing.Point(0, 0)
        Me.RadioButtonFassade.Name = "RadioButtonFassade"
        Me.RadioButtonFassade.Size = New System.Drawing.Size(44, 44)
        Me.RadioButtonFassade.TabIndex = 0
        Me.RadioButtonFassade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFassade, True)
        '
        'RadioButtonFeld
        '
        Me.RadioButtonFeld.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonFeld.Image = CType(resources.GetObject("RadioButtonFeld.Image"), System.Drawing.Image)
        Me.RadioButtonFeld.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonFeld.Location = New System.Drawing.Point(0, 138)
        Me.RadioButtonFeld.Name = "RadioButtonFeld"
        Me.RadioButtonFeld.Size = New System.Drawing.Size(44, 44)
        Me.RadioButtonFeld.TabIndex = 3
        Me.RadioButtonFeld.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFeld, True)
        '
        'ButtonRueckgaengig
        '
        Me.ButtonRueckgaengig.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonRueckgaengig.Image = CType(resources.GetObject("ButtonRueckgaengig.Image"), System.Drawing.Image)
        Me.ButtonRueckgaengig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonRueckgaengig.Location = New System.Drawing.Point(8, 467)
        Me.ButtonRueckgaengig.Name = "ButtonRueckgaengig"
        Me.ButtonRueckgaengig.Size = New System.Drawing.Size(26, 26)
        Me.ButtonRueckgaengig.TabIndex = 11
        Me.ButtonRueckgaengig.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonRueckgaengig, True)
        '
        'ButtonNeuzeichnen
        '
        Me.ButtonNeuzeichnen.Image = CType(resources.GetObject("ButtonNeuzeichnen.Image"), System.Drawing.Image)
        Me.ButtonNeuzeichnen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonNeuzeichnen.Location = New System.Drawing.Point(8, 216)
        Me.ButtonNeuzeichnen.Name = "ButtonNeuzeichnen"
        Me.ButtonNeuzeichnen.Size = New System.Drawing.Size(26, 26)
        Me.ButtonNeuzeichnen.TabIndex = 5
        Me.ButtonNeuzeichnen.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonNeuzeichnen, True)
        '
        'ButtonApply
        '
        Me.ButtonApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonApply.Image = CType(resources.GetObject("ButtonApply.Image"), System.Drawing.Image)
        Me.ButtonApply.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonApply.Location = New System.Drawing.Point(0, 495)
        Me.ButtonApply.Name = "ButtonApply"
        Me.ButtonApply.Size = New System.Drawing.Size(42, 42)
        Me.ButtonApply.TabIndex = 12
        Me.ButtonApply.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonApply, True)
        '
        'CheckBoxZS
        '
        Me.CheckBoxZS.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxZS.Checked = True
        Me.CheckBoxZS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxZS.Image = CType(resources.GetObject("CheckBoxZS.Image"), System.Drawing.Image)
        Me.CheckBoxZS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxZS.Location = New System.Drawing.Point(8, 384)
        Me.CheckBoxZS.Name = "CheckBoxZS"
        Me.CheckBoxZS.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxZS.TabIndex = 9
        Me.CheckBoxZS.TabStop = False
        Me.CheckBoxZS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxZS, True)
        '
        'ButtonShowCritical
        '
        Me.ButtonShowCritical.Image = CType(resources.GetObject("ButtonShowCritical.Image"), System.Drawing.Image)
        Me.ButtonShowCritical.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonShowCritical.Location = New System.Drawing.Point(8, 412)
        Me.ButtonShowCritical.Name = "ButtonShowCritical"
        Me.ButtonShowCritical.Size = New System.Drawing.Size(26, 26)
        Me.ButtonShowCritical.TabIndex = 10
        Me.ButtonShowCritical.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonShowCritical, True)
        '
        'CheckBoxFeldNr
        '
        Me.CheckBoxFeldNr.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxFeldNr.Checked = True
        Me.CheckBoxFeldNr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxFeldNr.Image = CType(resources.GetObject("CheckBoxFeldNr.Image"), System.Drawing.Image)
        Me.CheckBoxFeldNr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxFeldNr.Location = New System.Drawing.Point(8, 328)
        Me.CheckBoxFeldNr.Name = "CheckBoxFeldNr"
        Me.CheckBoxFeldNr.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxFeldNr.TabIndex = 7
        Me.CheckBoxFeldNr.TabStop = False
        Me.CheckBoxFeldNr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxFeldNr, True)
        '
        'CheckBoxDrwHVNr
        '
        Me.CheckBoxDrwHVNr.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxDrwHVNr.Image = CType(resources.GetObject("CheckBoxDrwHVNr.Image"), System.Drawing.Image)
        Me.CheckBoxDrwHVNr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxDrwHVNr.Location = New System.Drawing.Point(8, 356)
        Me.CheckBoxDrwHVNr.Name = "CheckBoxDrwHVNr"
        Me.CheckBoxDrwHVNr.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxDrwHVNr.TabIndex = 8
        Me.CheckBoxDrwHVNr.TabStop = False
        Me.CheckBoxDrwHVNr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxDrwHVNr, True)
        '
        'ButtonFGroessePick
        '
        Me.ButtonFGroessePick.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonFGroessePick.Image = CType(resources.GetObject("ButtonFGroessePick.Image"), System.Drawing.Image)
        Me.ButtonFGroessePick.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonFGroessePick.Location = New System.Drawing.Point(144, 632)
        Me.ButtonFGroessePick.Name = "ButtonFGroessePick"
        Me.ButtonFGroessePick.Size = New System.Drawing.Size(26, 26)
        Me.ButtonFGroessePick.TabIndex = 8
        Me.ButtonFGroessePick.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonFGroessePick, True)
        '
        'ButtonFGroesseUebernehmen
        '
        Me.ButtonFGroesseUebernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonFGroesseUebernehmen.Image = CType(resources.GetObject("ButtonFGroesseUebernehmen.Image"), System.Drawing.Image)
        Me.ButtonFGroesseUebernehmen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonFGroesseUebernehmen.Location = New System.Drawing.Point(170, 632)
        Me.ButtonFGroesseUebernehmen.Name = "ButtonFGroesseUebernehmen"
        Me.ButtonFGroesseUebernehmen.Size = New System.Drawing.Size(26, 26)
        Me.ButtonFGroesseUebernehmen.TabIndex = 9
        Me.ButtonFGroesseUebernehmen.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonFGroesseUebernehmen, True)
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(52, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(878, 537)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PictureBox1, True)
        '
        'MenuItemClose
        '
        Me.MenuItemClose.Index = 6
        Me.MenuItemClose.Text = "&Beenden"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemDatei, Me.MenuItemHilfe})
        '
        'MenuItemDatei
        '
        Me.MenuItemDatei.Index = 0
        Me.MenuItemDatei.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemNeu, Me.MenuItemOpen, Me.MenuItemSave1, Me.MenuItemSave, Me.MenuItemSavePicture, Me.MenuItem6, Me.MenuItemClose})
        Me.MenuItemDatei.Text = "&Datei"
        '
        'MenuItemNeu
        '
        Me.MenuItemNeu.Index = 0
        Me.MenuItemNeu.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.MenuItemNeu.Text = "&Neu"
        '
        'MenuItemOpen
        '
        Me.MenuItemOpen.Index = 1
        Me.MenuItemOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MenuItemOpen.Text = "Ö&ffnen..."
        '
        'MenuItemSave1
        '
        Me.MenuItemSave1.Index = 2
        Me.MenuItemSave1.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItemSave1.Text = "&Speichern"
        '
        'MenuItemSave
        '
        Me.MenuItemSave.Index = 3
        Me.MenuItemSave.Text = "S&peichern unter ..."
        '
        'MenuItemSavePicture
        '
        Me.MenuItemSavePicture.Index = 4
        Me.MenuItemSavePicture.Text = "Speichern &Grafik unter ..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "-"
        '
        'MenuItemHilfe
        '
        Me.MenuItemHilfe.Index = 1
        Me.MenuItemHilfe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemHelpContent, Me.MenuItem2, Me.MenuItemVersion})
        Me.MenuItemHilfe.Text = "&Hilfe"
        '
        'MenuItemHelpContent
        '
        Me.MenuItemHelpContent.Index = 0
        Me.MenuItemHelpContent.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuItemHelpContent.Text = "&Inhalt..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'MenuItemVersion
        '
        Me.MenuItemVersion.Index = 2
        Me.MenuItemVersion.Text = "Inf&o..."
        '
        'PanelElement
        '
        Me.PanelElement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelElement.Controls.Add(Me.GroupBoxVHElemente)
        Me.PanelElement.Controls.Add(Me.GroupBoxFixH)
        Me.PanelElement.Controls.Add(Me.GroupBoxEPosition)
        Me.PanelElement.Controls.Add(Me.GroupEGroesse)
        Me.PanelElement.Controls.Add(Me.GroupBoxETeilung)
        Me.PanelElement.Controls.Add(Me.GroupBoxEVerbindung)
        Me.PanelElement.Controls.Add(Me.GroupBoxElTyp)
        Me.PanelElement.Controls.Add(Me.GroupBoxFTyp)
        Me.PanelElement.Location = New System.Drawing.Point(4, 541)
        Me.PanelElement.Name = "PanelElement"
        Me.PanelElement.Size = New System.Drawing.Size(926, 88)
        Me.PanelElement.TabIndex = 1
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelElement, True)
        '
        'GroupBoxVHElemente
        '
        Me.GroupBoxVHElemente.Controls.Add(Me.CheckBoxEL)
        Me.GroupBoxVHElemente.Controls.Add(Me.CheckBoxER)
        Me.GroupBoxVHElemente.Controls.Add(Me.CheckBoxEU)
        Me.GroupBoxVHElemente.Controls.Add(Me.CheckBoxEO)
        Me.GroupBoxVHElemente.Location = New System.Drawing.Point(696, 4)
        Me.GroupBoxVHElemente.Name = "GroupBoxVHElemente"
        Me.GroupBoxVHElemente.Size = New System.Drawing.Size(64, 84)
        Me.GroupBoxVHElemente.TabIndex = 5
        Me.GroupBoxVHElemente.TabStop = False
        Me.GroupBoxVHElemente.Text = "Rand"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxVHElemente, True)
        '
        'CheckBoxEL
        '
        Me.CheckBoxEL.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxEL.Checked = True
        Me.CheckBoxEL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxEL.Image = CType(resources.GetObject("CheckBoxEL.Image"), System.Drawing.Image)
        Me.CheckBoxEL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEL.Location = New System.Drawing.Point(8, 20)
        Me.CheckBoxEL.Name = "CheckBoxEL"
        Me.CheckBoxEL.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxEL.TabIndex = 0
        Me.CheckBoxEL.TabStop = False
        Me.CheckBoxEL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEL, True)
        '
        'CheckBoxER
        '
        Me.CheckBoxER.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxER.Checked = True
        Me.CheckBoxER.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxER.Image = CType(resources.GetObject("CheckBoxER.Image"), System.Drawing.Image)
        Me.CheckBoxER.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxER.Location = New System.Drawing.Point(34, 20)
        Me.CheckBoxER.Name = "CheckBoxER"
        Me.CheckBoxER.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxER.TabIndex = 1
        Me.CheckBoxER.TabStop = False
        Me.CheckBoxER.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxER, True)
        '
        'CheckBoxEU
        '
        Me.CheckBoxEU.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxEU.Checked = True
        Me.CheckBoxEU.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxEU.Image = CType(resources.GetObject("CheckBoxEU.Image"), System.Drawing.Image)
        Me.CheckBoxEU.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEU.Location = New System.Drawing.Point(8, 52)
        Me.CheckBoxEU.Name = "CheckBoxEU"
        Me.CheckBoxEU.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxEU.TabIndex = 2
        Me.CheckBoxEU.TabStop = False
        Me.CheckBoxEU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEU, True)
        '
        'CheckBoxEO
        '
        Me.CheckBoxEO.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckBoxEO.Checked = True
        Me.CheckBoxEO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxEO.Image = CType(resources.GetObject("CheckBoxEO.Image"), System.Drawing.Image)
        Me.CheckBoxEO.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEO.Location = New System.Drawing.Point(34, 52)
        Me.CheckBoxEO.Name = "CheckBoxEO"
        Me.CheckBoxEO.Size = New System.Drawing.Size(26, 26)
        Me.CheckBoxEO.TabIndex = 3
        Me.CheckBoxEO.TabStop = False
        Me.CheckBoxEO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEO, True)
        '
        'GroupBoxFixH
        '
        Me.GroupBoxFixH.Controls.Add(Me.PanelFixV)
        Me.GroupBoxFixH.Controls.Add(Me.PanelFixH)
        Me.GroupBoxFixH.Location = New System.Drawing.Point(196, 4)
        Me.GroupBoxFixH.Name = "GroupBoxFixH"
        Me.GroupBoxFixH.Size = New System.Drawing.Size(64, 84)
        Me.GroupBoxFixH.TabIndex = 2
        Me.GroupBoxFixH.TabStop = False
        Me.GroupBoxFixH.Text = "Fix"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxFixH, True)
        '
        'PanelFixV
        '
        Me.PanelFixV.Controls.Add(Me.RadioButtonEFixU)
        Me.PanelFixV.Controls.Add(Me.RadioButtonEFixO)
        Me.PanelFixV.Location = New System.Drawing.Point(4, 48)
        Me.PanelFixV.Name = "PanelFixV"
        Me.PanelFixV.Size = New System.Drawing.Size(56, 32)
        Me.PanelFixV.TabIndex = 7
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelFixV, True)
        '
        'RadioButtonEFixU
        '
        Me.RadioButtonEFixU.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonEFixU.Checked = True
        Me.RadioButtonEFixU.Image = CType(resources.GetObject("RadioButtonEFixU.Image"), System.Drawing.Image)
        Me.RadioButtonEFixU.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonEFixU.Location = New System.Drawing.Point(2, 4)
        Me.RadioButtonEFixU.Name = "RadioButtonEFixU"
        Me.RadioButtonEFixU.Size = New System.Drawing.Size(26, 26)
        Me.RadioButtonEFixU.TabIndex = 2
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEFixU, True)
        '
        'RadioButtonEFixO
        '
        Me.RadioButtonEFixO.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonEFixO.Image = CType(resources.GetObject("RadioButtonEFixO.Image"), System.Drawing.Image)
        Me.RadioButtonEFixO.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonEFixO.Location = New System.Drawing.Point(28, 4)
        Me.RadioButtonEFixO.Name = "RadioButtonEFixO"
        Me.RadioButtonEFixO.Size = New System.Drawing.Size(26, 26)
        Me.RadioButtonEFixO.TabIndex = 3
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEFixO, True)
        '
        'PanelFixH
        '
        Me.PanelFixH.Controls.Add(Me.RadioButtonEFixL)
        Me.PanelFixH.Controls.Add(Me.RadioButtonEFixR)
        Me.PanelFixH.Location = New System.Drawing.Point(4, 16)
        Me.PanelFixH.Name = "PanelFixH"
        Me.PanelFixH.Size = New System.Drawing.Size(56, 32)
        Me.PanelFixH.TabIndex = 7
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelFixH, True)
        '
        'RadioButtonEFixL
        '
        Me.RadioButtonEFixL.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonEFixL.Checked = True
        Me.RadioButtonEFixL.Image = CType(resources.GetObject("RadioButtonEFixL.Image"), System.Drawing.Image)
        Me.RadioButtonEFixL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonEFixL.Location = New System.Drawing.Point(2, 4)
        Me.RadioButtonEFixL.Name = "RadioButtonEFixL"
        Me.RadioButtonEFixL.Size = New System.Drawing.Size(26, 26)
        Me.RadioButtonEFixL.TabIndex = 0
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEFixL, True)
        '
        'RadioButtonEFixR
        '
        Me.RadioButtonEFixR.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButtonEFixR.Image = CType(resources.GetObject("RadioButtonEFixR.Image"), System.Drawing.Image)
        Me.RadioButtonEFixR.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButtonEFixR.Location = New System.Drawing.Point(28, 4)
        Me.RadioButtonEFixR.Name = "RadioButtonEFixR"
        Me.RadioButtonEFixR.Size = New System.Drawing.Size(26, 26)
        Me.RadioButtonEFixR.TabIndex = 1
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEFixR, True)
        '
        'GroupBoxEPosition
        '
        Me.GroupBoxEPosition.Controls.Add(Me.PanelPositionH)
        Me.GroupBoxEPosition.Controls.Add(Me.PanelPositionV)
        Me.GroupBoxEPosition.Location = New System.Drawing.Point(0, 4)
        Me.GroupBoxEPosition.Name = "GroupBoxEPosition"
        Me.GroupBoxEPosition.Size = New System.Drawing.Size(76, 84)
        Me.GroupBoxEPosition.TabIndex = 0
        Me.GroupBoxEPosition.TabStop = False
        Me.GroupBoxEPosition.Text = "Position"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxEPosition, True)
        '
        'PanelPositionH
        '
        Me.PanelPositionH.Controls.Add(Me.LabelEPositionH)
        Me.PanelPositionH.Controls.Add(Me.NumericUpDownEPositionH)
        Me.PanelPositionH.Location = New System.Drawing.Point(4, 16)
        Me.PanelPositionH.Name = "PanelPositionH"
        Me.PanelPositionH.Size = New System.Drawing.Size(68, 32)
        Me.PanelPositionH.TabIndex = 7
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelPositionH, True)
        '
        'LabelEPositionH
        '
        Me.LabelEPositionH.Image = CType(resources.GetObject("LabelEPositionH.Image"), System.Drawing.Image)
        Me.LabelEPositionH.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelEPositionH.Location = New System.Drawing.Point(4, 8)
        Me.LabelEPositionH.Name = "LabelEPositionH"
        Me.LabelEPositionH.Size = New System.Drawing.Size(18, 18)
        Me.LabelEPositionH.TabIndex = 0
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelEPositionH, True)
        '
        'NumericUpDownEPositionH
        '
        Me.NumericUpDownEPositionH.Location = New System.Drawing.Point(24, 8)
        Me.NumericUpDownEPositionH.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDownEPositionH.Name = "NumericUpDownEPositionH"
        Me.NumericUpDownEPositionH.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDownEPositionH.TabIndex = 0
        Me.NumericUpDownEPositionH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
