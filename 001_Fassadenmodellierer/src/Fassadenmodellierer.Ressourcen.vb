' Loads the form's localized interface texts and saves and restores a small set of layout and
' behaviour settings. All members belong to the Fassadenmodellierer form; its other partial parts
' declare the controls and fields used here. leseTextRessourcen pulls each caption, tooltip,
' dialog filter and message string through strReadResX. Some texts go straight onto controls, and
' the rest are cached in string fields for use elsewhere in the form. schreibeConfigRessourcen and
' leseConfigRessourcen work as a pair: the writer stores thirteen named values in RESXconfig, and
' the reader loads the same keys back through ReadResX and converts each one. leseLinkRessource
' sets the same two link fields from ReadResLnk, so whichever of it and leseConfigRessourcen runs
' last decides strlink and strLinkShop.
Option Strict Off
Option Explicit On 

Partial Public Class Fassadenmodellierer
	Inherits System.Windows.Forms.Form
#Region "Ressourcen"

#Region "Text Ressource"
	'liest Textressourcen ein
	Public sub leseTextRessourcen()

		'First read-out resx

		'Form/PageText
		Me.Text = strReadResX("FormText")

		' The title key FormText is read a second time into strFacadeModeler, so the caption and
		' this field hold the text of the same resource entry; renaming that key means changing
		' both lines.
		strFacadeModeler = strReadResX("FormText")
		StatusBar1.Text = strReadResX("StatusbarText")
		ButtonAbbrechen.Text = strReadResX("ButtonAbbrechen")
		ButtonCreate.Text = strReadResX("ButtonCreate")
		ButtonOK.Text = strReadResX("ButtonOK")
		ButtonInternetShop.Text = strReadResX("ButtonInternetShop")

		'Menu Texte
		MenuItemDatei.Text = strReadResX("MenuItemDatei")
		MenuItemNeu.Text = strReadResX("MenuItemNeu")
		MenuItemOpen.Text = strReadResX("MenuItemOpen")
		MenuItemSave.Text = strReadResX("MenuItemSave")
		MenuItemSave1.Text = strReadResX("MenuItemSave1")
		MenuItemSavePicture.Text = strReadResX("MenuItemSavePicture")
		MenuItemClose.Text = strReadResX("MenuItemClose")
		MenuItemHilfe.Text = strReadResX("MenuItemHilfe")
		' Resource keys do not have to match control names. This menu item reads MenuItemInhalt,
		' so a key found in the resource file cannot always be traced by searching for the control
		' name.
		MenuItemHelpContent.Text = strReadResX("MenuItemInhalt")
		MenuItemVersion.Text = strReadResX("MenuItemVersion")


		'Tab Texte
		TabPageGeometrie.Text = strReadResX("TabPageGeometrie")
		TabPageElemente.Text = strReadResX("TabPageElemente")
		GroupBoxEPosition.Text = strReadResX("GroupBoxEPosition")
		GroupEGroesse.Text = strReadResX("GroupEGroesse")
		GroupBoxFixH.Text = strReadResX("GroupBoxFixH")
		GroupBoxETeilung.Text = strReadResX("GroupBoxETeilung")
		GroupBoxFTyp.Text = strReadResX("GroupBoxFTyp")
		GroupBoxEVerbindung.Text = strReadResX("GroupBoxEVerbindung")
		GroupBoxElTyp.Text = strReadResX("GroupBoxElTyp")
		' GroupBoxVHElemente takes its caption from the key GroupBoxRand, and GroupboxFassade is
		' read again below for CheckBoxFGL. One resource entry can therefore feed more than one
		' control, and editing it changes all of them.
		GroupBoxVHElemente.Text = strReadResX("GroupBoxRand")
		GroupBoxFassade.Text = strReadResX("GroupboxFassade")
		LabelFasElemente.Text = strReadResX("LabelFasElemente")
		LabelStatistik.Text = strReadResX("LabelStatistik")
		LabelDatenbank.Text = strReadResX("LabelDatenbank")
		ButtonreadNOIXML.Text = strReadResX("ButtonreadNOIXML")
		ButtonTextAnzeige.Text = strReadResX("ButtonAusgabeText")
		LabelAusgabeDatei.Text = strReadResX("LabelAusgabeDatei")
		ButtonTextAnzeige.Text = strReadResX("ButtonTextAnzeige")
		LabelAbmessung.Text = strReadResX("LabelAbmessung")
		Labelmin.Text = strReadResX("Labelmin")
		Labelmax.Text = strReadResX("Labelmax")
		LabelCode.Text = strReadResX("LabelCode")
		LabelOffsetx.Text = strReadResX("LabelOffsetX")
		LabelOffsety.Text = strReadResX("LabelOffsetY")
		GroupBoxHElemente.Text = strReadResX("GroupBoxHElemente")
		GroupBoxVElemente.Text = strReadResX("GroupBoxVElemente")
		GroupBoxFElemente.Text = strReadResX("GroupBoxFElemente")

		'Checkbox Texte
		CheckBoxFGL.Text = strReadResX("GroupboxFassade")
		' From here to CheckBoxEX, each checkbox reads a key spelled exactly like its control
		' name. That makes these entries the easiest to add or rename together.
		CheckBoxHPR.Text = strReadResX("CheckBoxHPR")
		CheckBoxHDS.Text = strReadResX("CheckBoxHDS")
		CheckBoxHFU.Text = strReadResX("CheckBoxHFU")
		CheckBoxHFB.Text = strReadResX("CheckBoxHFB")
		CheckBoxHZA.Text = strReadResX("CheckBoxHZA")
		CheckBoxVPR.Text = strReadResX("CheckBoxVPR")
		CheckBoxVDS.Text = strReadResX("CheckBoxVDS")
		CheckBoxVFU.Text = strReadResX("CheckBoxVFU")
		CheckBoxVZL.Text = strReadResX("CheckBoxVZL")
		CheckBoxVZR.Text = strReadResX("CheckBoxVZR")
		CheckBoxEGL.Text = strReadResX("CheckBoxEGL")
		CheckBoxEPA.Text = strReadResX("CheckBoxEPA")
		CheckBoxETL.Text = strReadResX("CheckBoxETL")
		CheckBoxETR.Text = strReadResX("CheckBoxETR")
		CheckBoxET2.Text = strReadResX("CheckBoxET2")
        CheckBoxEFL.Text = strReadResX("CheckBoxEFL")
		CheckBoxEFR.Text = strReadResX("CheckBoxEFR")
		CheckBoxEFK.Text = strReadResX("CheckBoxEFK")
		CheckBoxEFS.Text = strReadResX("CheckBoxEFS")
		CheckBoxEX.Text = strReadResX("CheckBoxEX")
		' The heading labels for the horizontal, vertical and element lists share keys. For
		' example, VAnzahl, HAnzahl and EAnzahl all read strTxtListBoxAnzahl, so one resource edit
		' changes all three headings at once.
		VAnzahl.Text = strReadResX("strTxtListBoxAnzahl")
		HAnzahl.Text = strReadResX("strTxtListBoxAnzahl")
		VLaenge.Text = strReadResX("strTxtListBoxLaenge")
		HLaenge.Text = strReadResX("strTxtListBoxLaenge")
		VElementTyp.Text = strReadResX("strTxtListBoxElementTyp")
		HElementTyp.Text = strReadResX("strTxtListBoxElementTyp")
		EAnzahl.Text = strReadResX("strTxtListBoxAnzahl")
		FassadeGroesseH.Text = strReadResX("strTxtListBoxGroesseH")
		FassadeGroesseV.Text = strReadResX("strTxtListBoxGroesseV")
		FeldFlaeche.Text = strReadResX("strTxtListBoxFlaeche")
		FeldElementTyp.Text = strReadResX("strTxtListBoxElementTyp")
		FassadeFelder.Text = strReadResX("strTxtListBoxFelder")
		FassadeFlaeche.Text = strReadResX("strTxtListBoxFlaeche")
		FeldGroesseH.Text = strReadResX("strTxtListBoxGroesseH")
		FeldGroesseV.Text = strReadResX("strTxtListBoxGroesseV")

		' Progress messages are kept in string fields instead of being assigned to a control.
		' Other methods of the form can show them without another resource read. They hold
		' whatever was read the last time this method ran.
		strProgressTextFertig = strReadResX("LabelProgressFertig")
		strProgressTextDragDrop = strReadResX("LabelProgressDragDrop")
		strProgressTextVerschmelzePunkte = strReadResX("LabelProgressVerschmelzePunkte")
		strProgressTextSortiereFelder = strReadResX("LabelProgressSortiereFelder")
		strProgressTextAktualisierungSpaltenIndex = strReadResX("LabelProgressAktualisierungSpaltenIndex")
		strProgressTextAktualisierungZeilenIndex = strReadResX("LabelProgressAktualisierungZeilenIndex")
		strProgressTextEntferneNullFelder = strReadResX("LabelProgressEntferneNullFelder")
		strProgressTextErzeugeFelder = strReadResX("LabelProgressErzeugeFelder")
		strProgressTextErzeugeH_Elemente = strReadResX("LabelProgressErzeugeH_Elemente")
		strProgressTextErzeugeV_Elemente = strReadResX("LabelProgressErzeugeV_Elemente")
		strProgressTextOptimiereH_Elemente = strReadResX("LabelProgressOptimiereH_Elemente")
		strProgressTextOptimiereV_Elemente = strReadResX("LabelProgressOptimiereV_Elemente")
		strProgressTextUnterteileH_Elemente = strReadResX("LabelProgressUnterteileH_Elemente")
		strProgressTextUnterteileV_Elemente = strReadResX("LabelProgressUnterteileV_Elemente")
		strProgressTextZeichneFelder = strReadResX("LabelProgressZeichneFelder")
		strProgressTextZeichneH_Elemente = strReadResX("LabelProgressZeichneH_Elemente")
		strProgressTextZeichneV_Elemente = strReadResX("LabelProgressZeichneV_Elemente")
		strProgressTextbereinigenRaender = strReadResX("LabelProgressBereinigenRaender")
		strProgressTextAktStatistik = strReadResX("LabelProgressAktStatistik")
		strProgressTextAkttext = strReadResX("LabelProgressAktText")

		' These parameter label texts are cached the same way as the progress texts above, as
		' plain string fields that later code reads directly.
		strGroesseH = strReadResX("LabelProgressGroesseH")
		strGroesseV = strReadResX("LabelProgressGroesseV")
		strTeilungH = strReadResX("LabelProgressTeilungH")
		strTeilungV = strReadResX("LabelProgressTeilungV")
		strVerbindung = strReadResX("LabelProgressVerbindung")
		strFassadenTyp = strReadResX("LabelProgressFassadenTyp")
		strElementTyp = strReadResX("LabelProgressElementTyp")
		strElementRand = strReadResX("LabelProgressElementRand")
		strNichts = strReadResX("LabelProgressNichts")
		strgeaendert = strReadResX("LabelProgressgeaendert")
 
		' Several of these keys, such as strTxtListBoxAnzahl and strTxtListBoxLaenge, were already
		' read for heading labels above. The same text is also kept in a field for use outside
		' this method.
		strTxtListBoxFassade = strReadResX("strTxtListBoxFassade")
		strTxtListBoxZeile = strReadResX("strTxtListBoxZeile")
		strTxtListBoxSpalte = strReadResX("strTxtListBoxSpalte")
		strTxtListBoxFeld = strReadResX("strTxtListBoxFeld")
		strTxtListBoxPositionV = strReadResX("strTxtListBoxPositionV")
		strTxtListBoxPositionH = strReadResX("strTxtListBoxPositionH")
		strTxtListBoxGroesseV = strReadResX("strTxtListBoxGroesseV")
		strTxtListBoxGroesseH = strReadResX("strTxtListBoxGroesseH")
		strTxtListBoxTeilungV = strReadResX("strTxtListBoxTeilungV")
		strTxtListBoxTeilungH = strReadResX("strTxtListBoxTeilungH")
		strTxtListBoxElementTyp = strReadResX("strTxtListBoxElementTyp")
		strTxtListBoxVElement = strReadResX("strTxtListBoxVElement")
		strTxtListBoxHElement = strReadResX("strTxtListBoxHElement")
		strTxtListBoxLaenge = strReadResX("strTxtListBoxLaenge")
		strTxtListBoxAnzahl = strReadResX("strTxtListBoxAnzahl")
		strTxtListBoxFlaeche = strReadResX("strTxtListBoxFlaeche")

		strLabelNoPreview = strReadResX("strLabelNoPreview")
		strLabelNodescription = strReadResX("strLabelNodescription")
        strLabelFacadeType = strReadResX("strLabelFacadeType")

		'Tooltips
		tip.SetToolTip(ButtonOK, strReadResX("ToolTipButtonOK"))
		' Every tooltip goes through the single ToolTip instance tip. SetToolTip replaces any
		' earlier tooltip for that control, so running this method again updates the tooltips in
		' place instead of stacking them.
		tip.SetToolTip(RadioButtonFassade, strReadResX("ToolTipRadioButtonFassade"))
		tip.SetToolTip(RadioButtonZeile, strReadResX("ToolTipRadioButtonZeile"))
		tip.SetToolTip(RadioButtonSpalte, strReadResX("ToolTipRadioButtonSpalte"))
		tip.SetToolTip(RadioButtonFeld, strReadResX("ToolTipRadioButtonFeld"))
		tip.SetToolTip(CheckBoxSumme, strReadResX("ToolTipCheckBoxSumme"))
		tip.SetToolTip(ButtonNeuzeichnen, strReadResX("ToolTipButtonNeuzeichnen"))
		tip.SetToolTip(RadioButtonScV, strReadResX("ToolTipRadioButtonScV"))
		tip.SetToolTip(RadioButtonkV, strReadResX("ToolTipRadioButtonkV"))
		tip.SetToolTip(CheckBoxFeldNr, strReadResX("ToolTipCheckBoxDrwNr"))
		tip.SetToolTip(CheckBoxZS, strReadResX("ToolTipCheckBoxZS"))
		tip.SetToolTip(ButtonFGroessePick, strReadResX("ToolTipFGroessePick"))
		tip.SetToolTip(ButtonFGroesseUebernehmen, strReadResX("ToolTipButtonFGroesseUebernehmen"))
		tip.SetToolTip(ButtonApply, strReadResX("ToolTipButtonApply"))
		tip.SetToolTip(ButtonOpen, strReadResX("ToolTipButtonOpen"))
		tip.SetToolTip(ButtonSave, strReadResX("ToolTipButtonSave"))
		tip.SetToolTip(ButtonResetFassade, strReadResX("ToolTipButtonResetFassade"))
		tip.SetToolTip(ButtonEinlesenausCAD, strReadResX("ToolTipButtonEinlesenausCAD"))
		tip.SetToolTip(ButtonShowCritical, strReadResX("ToolTipButtonShowCritical"))
		tip.SetToolTip(ButtonCreate, strReadResX("ToolTipButtonCreate"))
		tip.SetToolTip(ButtonAbbrechen, strReadResX("ToolTipButtonAbbrechen"))
		tip.SetToolTip(ButtonreadNOIXML, strReadResX("ToolTipButtonReadXML"))
		tip.SetToolTip(LBFiles, strReadResX("ToolTipFile"))
		tip.SetToolTip(ButtonInternetShop, strReadResX("ToolTipButtonInternetShop"))
		tip.SetToolTip(CheckBoxDrwHVNr, strReadResX("ToolTipCheckBoxDrwHVNr"))
		tip.SetToolTip(RadioButtonRaster, strReadResX("ToolTipRadioButtonRaster"))
		tip.SetToolTip(ButtonLoadTab2, strReadResX("ToolTipButtonOpenTab2"))
		tip.SetToolTip(ButtonSaveTab2, strReadResX("ToolTipButtonSaveTab2"))
		tip.SetToolTip(ButtonResetConfig, strReadResX("ToolTipButtonResetConfig"))
		tip.SetToolTip(ButtonTextAnzeige, strReadResX("ToolTipButtonTextAnzeige"))

		tip.SetToolTip(CheckBoxEqualH, strReadResX("ToolTipCheckBoxEqualH"))
		tip.SetToolTip(CheckBoxEqualV, strReadResX("ToolTipCheckBoxEqualV"))

		tip.SetToolTip(NumericUpDownEPositionH, strReadResX("ToolTipNumericUpDownEPositionH"))
		tip.SetToolTip(NumericUpDownEPositionV, strReadResX("ToolTipNumericUpDownEPositionV"))
		tip.SetToolTip(TextBoxEGroesseH, strReadResX("ToolTipTextBoxEGroesseH"))
        tip.SetToolTip(TextBoxEGroesseV, strReadResX("ToolTipTextBoxEGroesseV"))
        tip.SetToolTip(RadioButtonEFixL, strReadResX("ToolTipRadioButtonEFixL"))
        tip.SetToolTip(RadioButtonEFixR, strReadResX("ToolTipRadioButtonEFixR"))
        tip.SetToolTip(RadioButtonEFixO, strReadResX("ToolTipRadioButtonEFixO"))
        tip.SetToolTip(RadioButtonEFixU, strReadResX("ToolTipRadioButtonEFixU"))
        tip.SetToolTip(NumericUpDownETeilungH, strReadResX("ToolTipNumericUpDownETeilungH"))
        tip.SetToolTip(NumericUpDownETeilungV, strReadResX("ToolTipNumericUpDownETeilungV"))
        tip.SetToolTip(TextBoxTeilungsGroesseH, strReadResX("ToolTipTextBoxTeilungsGroesseH"))
        tip.SetToolTip(TextBoxTeilungsGroesseV, strReadResX("ToolTipTextBoxTeilungsGroesseV"))
        ' Each horizontal and vertical division radio button pair shares one tooltip key, so the H
        ' and V variants always show the same help text.
        tip.SetToolTip(RadioButtonHTeilungAE, strReadResX("ToolTipRadioButtonTeilungAE"))
        tip.SetToolTip(RadioButtonVTeilungAE, strReadResX("ToolTipRadioButtonTeilungAE"))
        tip.SetToolTip(RadioButtonHTeilungA, strReadResX("ToolTipRadioButtonTeilungA"))
        tip.SetToolTip(RadioButtonVTeilungA, strReadResX("ToolTipRadioButtonTeilungA"))
        tip.SetToolTip(RadioButtonHTeilungE, strReadResX("ToolTipRadioButtonTeilungE"))
        tip.SetToolTip(RadioButtonVTeilungE, strReadResX("ToolTipRadioButtonTeilungE"))
        tip.SetToolTip(RadioButtonHTeilungM, strReadResX("ToolTipRadioButtonTeilungM"))
        tip.SetToolTip(RadioButtonVTeilungM, strReadResX("ToolTipRadioButtonTeilungM"))
        tip.SetToolTip(TextBoxTeilungRestH, strReadResX("ToolTipTextBoxTeilungRest"))
        tip.SetToolTip(TextBoxTeilungRestV, strReadResX("ToolTipTextBoxTeilungRest"))
        ' The element type radio buttons reuse the keys of the matching element type checkboxes.
        ' Each tooltip therefore repeats its checkbox caption; for example, RadioButtonETypGL
        ' shows the text of CheckBoxEGL.
        tip.SetToolTip(RadioButtonETypGL, strReadResX("CheckBoxEGL"))
        tip.SetToolTip(RadioButtonETypPA, strReadResX("CheckBoxEPA"))
        tip.SetToolTip(RadioButtonETypFL, strReadResX("CheckBoxEFL"))
        tip.SetToolTip(RadioButtonETypFR, strReadResX("CheckBoxEFR"))
        tip.SetToolTip(RadioButtonETypFK, strReadResX("CheckBoxEFK"))
        tip.SetToolTip(RadioButtonETypFS, strReadResX("CheckBoxEFS"))
		tip.SetToolTip(RadioButtonETypX, strReadResX("CheckBoxEX"))
        tip.SetToolTip(RadioButtonETypTL, strReadResX("CheckBoxETL"))
        tip.SetToolTip(RadioButtonETypTR, strReadResX("CheckBoxETR"))
		tip.SetToolTip(RadioButtonETypT2, strReadResX("CheckBoxET2"))

		tip.SetToolTip(CheckBoxEL, strReadResX("ToolTipCheckBoxEL"))
		tip.SetToolTip(CheckBoxER, strReadResX("ToolTipCheckBoxER"))
		tip.SetToolTip(CheckBoxEU, strReadResX("ToolTipCheckBoxEU"))
		tip.SetToolTip(CheckBoxEO, strReadResX("ToolTipCheckBoxEO"))
		tip.SetToolTip(RadioButtonEVerbH1, strReadResX("ToolTipRadioButtonEVerbH1"))
		tip.SetToolTip(RadioButtonEVerbH2, strReadResX("ToolTipRadioButtonEVerbH2"))
		tip.SetToolTip(RadioButtonEVerbV1, strReadResX("ToolTipRadioButtonEVerbV1"))
		tip.SetToolTip(RadioButtonEVerbV2, strReadResX("ToolTipRadioButtonEVerbV2"))

        tip.SetToolTip(RadioButtonFTypx, strReadResX("ToolTipRadioButtonFTypx"))
        tip.SetToolTip(RadioButtonFTypV, strReadResX("ToolTipRadioButtonFTypV"))
		tip.SetToolTip(RadioButtonFTypVopt, strReadResX("ToolTipRadioButtonFTypVopt"))
		tip.SetToolTip(RadioButtonFTypH, strReadResX("ToolTipRadioButtonFTypH"))
        tip.SetToolTip(RadioButtonFTypHopt, strReadResX("ToolTipRadioButtonFTypHopt"))
		tip.SetToolTip(RadioButtonFTypVH, strReadResX("ToolTipRadioButtonFTypVH"))

		tip.SetToolTip(LabelLageInfo, strReadResX("ToolTipLabelLageInfo"))

		tip.SetToolTip(ButtonRekonstrAusAttr, strReadResX("ToolTipButtonRekonstrAusAttr"))

		' Message box texts are cached for later dialogs.
		' strMsgBoxDormerioFunctionClose_interaction reads the shorter key
		' MsgBoxDormerioFunctionClose, while the _ndw variant below reads a key with its full
		' field name.
		strMsgBoxInvMatrixNothing = strReadResX("MsgBoxInvMatrixNothing")
		strMsgBoxUnableToInvMatrix = strReadResX("MsgBoxUnableToInvMatrix")
		strMsgBoxDormerioFunctionClose_interaction = strReadResX("MsgBoxDormerioFunctionClose")
		strMsgBoxError = strReadResX("MsgBoxError")
		strMsgBoxUnknownElements1 = strReadResX("MsgBoxUnknownElements1")
		strMsgBoxUnknownElements2 = strReadResX("MsgBoxUnknownElements2")
		strMsgBoxNoFacade = strReadResX("MsgBoxNoFacade")
		strMsgBoxBasicEdgeHorizontal = strReadResX("MsgBoxBasicEdgeHorizontal")
		strMsgBoxVorlageohneFGL = strReadResX("strMsgBoxVorlageohneFGL")
		strMsgBoxDormerioNotInstalled = strReadResX("strMsgBoxDormerioNotInstalled")
		strMsgBoxHelpnotExists = strReadResX("strMsgBoxHelpnotExists")
		strMsgBoxPointsEqual = strReadResX("strMsgBoxPointsEqual")
		strMsgBoxNoLicense = strReadResX("strMsgBoxNoLicense")
		strUnbenannt = strReadResX("unbenannt")
		strMsgBoxNoPanels = strReadResX("strMsgBoxNoPanels")
		strMsgBoxHinweisSumme = strReadResX("strMsgBoxHinweisSumme")
	    strMsgBoxHinweisSumme1 = strReadResX("strMsgBoxHinweisSumme1")
		strMsgBoxSave = strReadResX("strMsgBoxSave")
		strMsgBoxNoMacro = strReadResX("strMsgBoxNoMacro")
		strMsgBoxnotinFacade = strReadResX("strMsgBoxnotinFacade")
		strMsgBoxIsolatedPanelsIgnored = strReadResX("strMsgBoxIsolatedPanelsIgnored")
		strMsgBoxNoTemplate = strReadResX("strMsgBoxNoTemplate")
		strMsgBoxDeleteFacade = strReadResX("strMsgBoxDeleteFacade")
		strMsgBoxDormerioFunctionClose_ndw = strReadResX("strMsgBoxDormerioFunctionClose_ndw")
		strMsgBoxPlanModus = strReadResX("strMsgBoxPlanModus")


		strMsgPunkt1 = strReadResX("strMsgPunkt1")
		strMsgPunkt2 = strReadResX("strMsgPunkt2")
		strMsgPunkt3 = strReadResX("strMsgPunkt3")
		strRotationH = strReadResX("strRotationH")
		strRotationV = strReadResX("strRotationV")
		strInsertPoint = strReadResX("strInsertPoint")

		'FileDialogs

		OpenFileDialogXML.Filter = strReadResX("Facade-Files") & " (*.fas)|*.fas"
		' A dialog filter is a series of description|pattern pairs joined by the pipe character.
		' This one builds two pairs, so FilterIndex 1 selects the .bmp entry and FilterIndex 2 the
		' .png entry. Unlike the .fas and .fcg filters, the pattern is not repeated inside the
		' description.
		SaveFileDialogPicture.Filter = strReadResX("BMP-Files") & "|*.bmp|" & strReadResX("PNG-Files") & "|*.png"
		' The open and save dialogs for facade files get identical filters: a description followed
		' by (*.fas)|*.fas. Both dialogs therefore list only .fas files.
		SaveFileDialogXML.Filter = strReadResX("Facade-Files") & " (*.fas)|*.fas"


		' Configuration files get their own extension, .fcg, with matching open and save filters.
		' This keeps facade files and configuration files apart in each dialog.
		OpenFileDialogCfg.Filter = strReadResX("FacadeConfig-Files") & " (*.fcg)|*.fcg"
		SaveFileDialogCfg.Filter = strReadResX("FacadeConfig-Files") & " (*.fcg)|*.fcg"

    End Sub
#End Region

	'schreibt Configurationsressourcen
	public sub schreibeConfigRessourcen()

		' ResXResourceWriter writes the entries to RESXconfig and replaces that file's earlier
		' contents. The file is only complete once Close generates its closing part, so Close must
		' stay after the last AddResource.
		Dim writer as New System.Resources.ResXResourceWriter(RESXconfig)

		' Keys written here must match those read in leseConfigRessourcen. A key added on only one
		' side is either saved but never loaded, or requested but absent from the file.
		writer.AddResource("FPositionH",FPositionH)
		writer.AddResource("FPositionV",FPositionV)
		writer.AddResource("FGroesseH",FGroesseH)
		writer.AddResource("FGroesseV",FGroesseV)
		writer.AddResource("FTeilungH",FTeilungH)
		writer.AddResource("FTeilungV",FTeilungV)
		' strlink is stored under NemLink and strLinkShop under ShopLink. These are the same key
		' names that leseLinkRessource passes to ReadResLnk.
		writer.AddResource("NemLink",strlink)
        writer.AddResource("ShopLink", strLinkShop)
		writer.AddResource("EnhancedConfig",EnhancedConfig)
		writer.AddResource("SaveLastState",SaveLastState)
		writer.AddResource("EnableDragDrop",EnableDragDrop)
        ' The thirteen entries are written in the same order that leseConfigRessourcen reads them.
        ' This makes a missing or misspelled key easy to spot when comparing the two methods.
        writer.AddResource("FirstInputPoints",FirstInputPoints)	
		writer.AddResource("RedrawOnResize",RedrawOnResize)	

		writer.Close()

	End Sub

	'Liest Configurationsressourcen
	public sub leseConfigRessourcen()

		' Each value comes back from ReadResX and is converted to its field's type. Under Option
		' Strict Off these conversions are resolved at run time, so a stored value that cannot be
		' converted raises an InvalidCastException here. CInt rounds halves to even; for example,
		' 2.5 becomes 2 and 3.5 becomes 4.
		FPositionH = CInt(ReadResX("FPositionH"))
		FPositionV = CInt(ReadResX("FPositionV"))
		' The two sizes go through CDbl, so fractional values survive the round trip. Positions
		' and division counts go through CInt and come back as whole numbers.
		FGroesseH = CDbl(ReadResX("FGroesseH"))
		FGroesseV = CDbl(ReadResX("FGroesseV"))
		FTeilungH = CInt(ReadResX("FTeilungH"))
		FTeilungV = CInt(ReadResX("FTeilungV"))
		' These link fields are overwritten if leseLinkRessource runs afterwards, because it sets
		' strlink and strLinkShop from its own source.
		strlink = ReadResX("NemLink")
        strLinkShop = ReadResX("ShopLink")
		' CBool accepts stored Boolean values and the strings True and False, and it converts a
		' number to False only when that number is zero. If ReadResX returns Nothing for a key,
		' CBool yields False, and CInt or CDbl yield 0.
		EnhancedConfig = CBool(ReadResX("EnhancedConfig"))
		SaveLastState = CBool(ReadResX("SaveLastState"))
		EnableDragDrop = CBool(ReadResX("EnableDragDrop"))
		FirstInputPoints = CBool(ReadResX("FirstInputPoints"))
		RedrawOnResize = CBool(ReadResX("RedrawOnResize"))

	End Sub

#Region "Link Resource"
	
	''' <summary>
	''' Reads both links and the link label text through ReadResLnk instead of ReadResX. These
	''' values therefore come from the link source even when the config file also holds NemLink and
	''' ShopLink.
	''' </summary>
	Public sub leseLinkRessource()
		'Link Ressourcen/Temp
		strlink = ReadResLnk("NemLink")
        strLinkShop = ReadResLnk("ShopLink")
		' The label shows the text read for NemLinkText, a key separate from NemLink itself. The
		' visible label text and the stored link can therefore be changed independently.
		VisualStyleLinkLabel1.Text = ReadResLnk("NemLinkText")
	End Sub
#End Region
#End Region

End Class
