Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Fassadenmodellierer))
        Me.ButtonOpen.Size = New System.Drawing.Size(26, 26)
        Me.ButtonOpen.TabIndex = 4
        Me.ButtonOpen.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonOpen, True)
        Me.ButtonSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonSave.Image = CType(resources.GetObject("ButtonSave.Image"), System.Drawing.Image)
        Me.ButtonSave.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonSave.Location = New System.Drawing.Point(60, 632)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(26, 26)
        Me.ButtonSave.TabIndex = 5
        Me.ButtonSave.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonSave, True)
        Me.ButtonEinlesenausCAD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonEinlesenausCAD.Image = CType(resources.GetObject("ButtonEinlesenausCAD.Image"), System.Drawing.Image)
        Me.ButtonEinlesenausCAD.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonEinlesenausCAD.Location = New System.Drawing.Point(86, 632)
        Me.ButtonEinlesenausCAD.Name = "ButtonEinlesenausCAD"
        Me.ButtonEinlesenausCAD.Size = New System.Drawing.Size(26, 26)
        Me.ButtonEinlesenausCAD.TabIndex = 6
        Me.ButtonEinlesenausCAD.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonEinlesenausCAD, True)
        Me.LabelProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelProgress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelProgress.Location = New System.Drawing.Point(272, 638)
        Me.LabelProgress.Name = "LabelProgress"
        Me.LabelProgress.Size = New System.Drawing.Size(284, 15)
        Me.LabelProgress.TabIndex = 12
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelProgress, True)
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ProgressBar1.Location = New System.Drawing.Point(268, 638)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(284, 15)
        Me.ProgressBar1.TabIndex = 10
        Me.ProgressBar1.Visible = False
        Me.LBFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBFiles.Location = New System.Drawing.Point(556, 636)
        Me.LBFiles.Name = "LBFiles"
        Me.LBFiles.Size = New System.Drawing.Size(276, 17)
        Me.LBFiles.TabIndex = 12
        Me.ButtonCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCreate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCreate.Location = New System.Drawing.Point(836, 632)
        Me.ButtonCreate.Name = "ButtonCreate"
        Me.ButtonCreate.Size = New System.Drawing.Size(92, 26)
        Me.ButtonCreate.TabIndex = 13
        Me.ButtonCreate.Text = "Erzeugen"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonCreate, True)
        Me.ButtonResetFassade.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonResetFassade.Image = CType(resources.GetObject("ButtonResetFassade.Image"), System.Drawing.Image)
        Me.ButtonResetFassade.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonResetFassade.Location = New System.Drawing.Point(4, 632)
        Me.ButtonResetFassade.Name = "ButtonResetFassade"
        Me.ButtonResetFassade.Size = New System.Drawing.Size(26, 26)
        Me.ButtonResetFassade.TabIndex = 3
        Me.ButtonResetFassade.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonResetFassade, True)
        Me.LabelLageInfoOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelLageInfoOK.Image = CType(resources.GetObject("LabelLageInfoOK.Image"), System.Drawing.Image)
        Me.LabelLageInfoOK.Location = New System.Drawing.Point(200, 632)
        Me.LabelLageInfoOK.Name = "LabelLageInfoOK"
        Me.LabelLageInfoOK.Size = New System.Drawing.Size(26, 26)
        Me.LabelLageInfoOK.TabIndex = 10
        Me.LabelLageInfoOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelLageInfoOK, True)
        Me.LabelLageInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelLageInfo.Image = CType(resources.GetObject("LabelLageInfo.Image"), System.Drawing.Image)
        Me.LabelLageInfo.Location = New System.Drawing.Point(232, 632)
        Me.LabelLageInfo.Name = "LabelLageInfo"
        Me.LabelLageInfo.Size = New System.Drawing.Size(26, 26)
        Me.LabelLageInfo.TabIndex = 11
        Me.LabelLageInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelLageInfo, True)
        Me.ButtonRekonstrAusAttr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonRekonstrAusAttr.Image = CType(resources.GetObject("ButtonRekonstrAusAttr.Image"), System.Drawing.Image)
        Me.ButtonRekonstrAusAttr.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonRekonstrAusAttr.Location = New System.Drawing.Point(112, 632)
        Me.ButtonRekonstrAusAttr.Name = "ButtonRekonstrAusAttr"
        Me.ButtonRekonstrAusAttr.Size = New System.Drawing.Size(26, 26)
        Me.ButtonRekonstrAusAttr.TabIndex = 7
        Me.ButtonRekonstrAusAttr.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonRekonstrAusAttr, True)
        Me.TabPageElemente.Controls.Add(Me.LabelDescription)
        Me.TabPageElemente.Controls.Add(Me.LabelFTPPreview)
        Me.TabPageElemente.Controls.Add(Me.ComboBoxVorlage)
        Me.TabPageElemente.Controls.Add(Me.ButtonTest)
        Me.TabPageElemente.Controls.Add(Me.GroupBoxFassade)
        Me.TabPageElemente.Controls.Add(Me.ButtonTextAnzeige)
        Me.TabPageElemente.Controls.Add(Me.RichTextBoxListe)
        Me.TabPageElemente.Controls.Add(Me.RichTextBox1)
        Me.TabPageElemente.Controls.Add(Me.LabelStatistik)
        Me.TabPageElemente.Controls.Add(Me.ButtonreadNOIXML)
        Me.TabPageElemente.Controls.Add(Me.TextBoxVorlage)
        Me.TabPageElemente.Controls.Add(Me.LabelAusgabeDatei)
        Me.TabPageElemente.Controls.Add(Me.TextBoxAusgabe)
        Me.TabPageElemente.Controls.Add(Me.LabelXML)
        Me.TabPageElemente.Controls.Add(Me.LabelXML1)
        Me.TabPageElemente.Controls.Add(Me.LabelDatenbank)
        Me.TabPageElemente.Controls.Add(Me.ButtonResetConfig)
        Me.TabPageElemente.Controls.Add(Me.ButtonLoadTab2)
        Me.TabPageElemente.Controls.Add(Me.ButtonSaveTab2)
        Me.TabPageElemente.Controls.Add(Me.LabelPunkteing)
        Me.TabPageElemente.Controls.Add(Me.LabelOffsetx)
        Me.TabPageElemente.Controls.Add(Me.TextBoxOffsetx)
        Me.TabPageElemente.Controls.Add(Me.LabelOffsety)
        Me.TabPageElemente.Controls.Add(Me.TextBoxOffsety)
        Me.TabPageElemente.Controls.Add(Me.LabelFasElemente)
        Me.TabPageElemente.Controls.Add(Me.LabelAbmessung)
        Me.TabPageElemente.Controls.Add(Me.LabelCode)
        Me.TabPageElemente.Controls.Add(Me.GroupBoxFElemente)
        Me.TabPageElemente.Controls.Add(Me.GroupBoxHElemente)
        Me.TabPageElemente.Controls.Add(Me.GroupBoxVElemente)
        Me.TabPageElemente.Controls.Add(Me.Buttontest2)
        Me.TabPageElemente.DockPadding.All = 4
        Me.TabPageElemente.Location = New System.Drawing.Point(4, 22)
        Me.TabPageElemente.Name = "TabPageElemente"
        Me.TabPageElemente.Size = New System.Drawing.Size(934, 662)
        Me.TabPageElemente.TabIndex = 1
        Me.TabPageElemente.Text = "Elemente"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TabPageElemente, True)
        Me.LabelDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDescription.Location = New System.Drawing.Point(716, 32)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(216, 308)
        Me.LabelDescription.TabIndex = 5
        Me.LabelDescription.Text = "keine Beschreibung"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelDescription, True)
        Me.LabelFTPPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelFTPPreview.Location = New System.Drawing.Point(716, 348)
        Me.LabelFTPPreview.Name = "LabelFTPPreview"
        Me.LabelFTPPreview.Size = New System.Drawing.Size(216, 162)
        Me.LabelFTPPreview.TabIndex = 11
        Me.LabelFTPPreview.Text = "keine Vorschau"
        Me.LabelFTPPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelFTPPreview, True)
        Me.ComboBoxVorlage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxVorlage.Location = New System.Drawing.Point(716, 524)
        Me.ComboBoxVorlage.Name = "ComboBoxVorlage"
        Me.ComboBoxVorlage.Size = New System.Drawing.Size(216, 20)
        Me.ComboBoxVorlage.TabIndex = 12
        Me.ButtonTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonTest.Location = New System.Drawing.Point(804, 92)
        Me.ButtonTest.Name = "ButtonTest"
        Me.ButtonTest.Size = New System.Drawing.Size(60, 24)
        Me.ButtonTest.TabIndex = 8
        Me.ButtonTest.Text = "Import"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonTest, True)
        Me.GroupBoxFassade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxFassade.Controls.Add(Me.CheckBoxFGL)
        Me.GroupBoxFassade.Controls.Add(Me.TextBoxFGL)
        Me.GroupBoxFassade.Controls.Add(Me.ListViewFassade)
        Me.GroupBoxFassade.Controls.Add(Me.Labelmin)
        Me.GroupBoxFassade.Controls.Add(Me.Labelmax)
        Me.GroupBoxFassade.Location = New System.Drawing.Point(4, 24)
        Me.GroupBoxFassade.Name = "GroupBoxFassade"
        Me.GroupBoxFassade.Size = New System.Drawing.Size(706, 60)
        Me.GroupBoxFassade.TabIndex = 6
        Me.GroupBoxFassade.TabStop = False
        Me.GroupBoxFassade.Text = "Fassade"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxFassade, True)
        Me.CheckBoxFGL.Checked = True
        Me.CheckBoxFGL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxFGL.Enabled = False
        Me.CheckBoxFGL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxFGL.Location = New System.Drawing.Point(8, 20)
        Me.CheckBoxFGL.Name = "CheckBoxFGL"
        Me.CheckBoxFGL.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxFGL.TabIndex = 0
        Me.CheckBoxFGL.Text = "Fassade"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxFGL, True)
        Me.TextBoxFGL.Location = New System.Drawing.Point(132, 20)
        Me.TextBoxFGL.Name = "TextBoxFGL"
        Me.TextBoxFGL.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxFGL.TabIndex = 1
        Me.TextBoxFGL.Text = "F_GL"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxFGL, True)
        Me.ListViewFassade.AllowColumnReorder = True
        Me.ListViewFassade.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewFassade.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.FassadeFelder, Me.FassadeGroesseH, Me.FassadeGroesseV, Me.FassadeFlaeche})
        Me.ListViewFassade.FullRowSelect = True
        Me.ListViewFassade.Location = New System.Drawing.Point(284, 12)
        Me.ListViewFassade.Name = "ListViewFassade"
        Me.ListViewFassade.Size = New System.Drawing.Size(414, 40)
        Me.ListViewFassade.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewFassade.TabIndex = 4
        Me.ListViewFassade.View = System.Windows.Forms.View.Details
        Me.FassadeFelder.Text = "Felder"
        Me.FassadeFelder.Width = 50
        Me.FassadeGroesseH.Text = "GrösseH"
        Me.FassadeGroesseH.Width = 72
        Me.FassadeGroesseV.Text = "GrösseV"
        Me.FassadeGroesseV.Width = 72
        Me.FassadeFlaeche.Text = "Fläche"
        Me.Labelmin.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Labelmin.Location = New System.Drawing.Point(216, 36)
        Me.Labelmin.Name = "Labelmin"
        Me.Labelmin.Size = New System.Drawing.Size(24, 16)
        Me.Labelmin.TabIndex = 2
        Me.Labelmin.Text = "min"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelmin, True)
        Me.Labelmax.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Labelmax.Location = New System.Drawing.Point(248, 36)
        Me.Labelmax.Name = "Labelmax"
        Me.Labelmax.Size = New System.Drawing.Size(28, 16)
        Me.Labelmax.TabIndex = 3
        Me.Labelmax.Text = "max"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelmax, True)
        Me.ButtonTextAnzeige.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonTextAnzeige.Location = New System.Drawing.Point(714, 92)
        Me.ButtonTextAnzeige.Name = "ButtonTextAnzeige"
        Me.ButtonTextAnzeige.Size = New System.Drawing.Size(80, 24)
        Me.ButtonTextAnzeige.TabIndex = 7
        Me.ButtonTextAnzeige.Text = "TextAusgabe"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonTextAnzeige, True)
        Me.RichTextBoxListe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxListe.Location = New System.Drawing.Point(714, 28)
        Me.RichTextBoxListe.Name = "RichTextBoxListe"
        Me.RichTextBoxListe.Size = New System.Drawing.Size(216, 56)
        Me.RichTextBoxListe.TabIndex = 6
        Me.RichTextBoxListe.Text = ""
        Me.LabelStatistik.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelStatistik.Location = New System.Drawing.Point(288, 4)
        Me.LabelStatistik.Name = "LabelStatistik"
        Me.LabelStatistik.Size = New System.Drawing.Size(422, 16)
        Me.LabelStatistik.TabIndex = 3
        Me.LabelStatistik.Text = "Statistik"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelStatistik, True)
        Me.ButtonreadNOIXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonreadNOIXML.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonreadNOIXML.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonreadNOIXML.Location = New System.Drawing.Point(714, 552)
        Me.ButtonreadNOIXML.Name = "ButtonreadNOIXML"
        Me.ButtonreadNOIXML.Size = New System.Drawing.Size(80, 24)
        Me.ButtonreadNOIXML.TabIndex = 13
        Me.ButtonreadNOIXML.Text = "ReadXML"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonreadNOIXML, True)
        Me.TextBoxVorlage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxVorlage.Location = New System.Drawing.Point(798, 552)
        Me.TextBoxVorlage.Name = "TextBoxVorlage"
        Me.TextBoxVorlage.TabIndex = 14
        Me.TextBoxVorlage.Text = "vorlage"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVorlage, True)
        Me.LabelAusgabeDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelAusgabeDatei.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelAusgabeDatei.Location = New System.Drawing.Point(714, 584)
        Me.LabelAusgabeDatei.Name = "LabelAusgabeDatei"
        Me.LabelAusgabeDatei.Size = New System.Drawing.Size(76, 16)
        Me.LabelAusgabeDatei.TabIndex = 16
        Me.LabelAusgabeDatei.Text = "AusgabeDatei"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelAusgabeDatei, True)
        Me.TextBoxAusgabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAusgabe.Enabled = False
        Me.TextBoxAusgabe.Location = New System.Drawing.Point(798, 580)
        Me.TextBoxAusgabe.Name = "TextBoxAusgabe"
        Me.TextBoxAusgabe.TabIndex = 17
        Me.TextBoxAusgabe.Text = "fassade"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxAusgabe, True)
        Me.LabelXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelXML.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelXML.Location = New System.Drawing.Point(902, 556)
        Me.LabelXML.Name = "LabelXML"
        Me.LabelXML.Size = New System.Drawing.Size(28, 16)
        Me.LabelXML.TabIndex = 15
        Me.LabelXML.Text = ".xml"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelXML, True)
        Me.LabelXML1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelXML1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelXML1.Location = New System.Drawing.Point(902, 580)
        Me.LabelXML1.Name = "LabelXML1"
        Me.LabelXML1.Size = New System.Drawing.Size(28, 16)
        Me.LabelXML1.TabIndex = 18
        Me.LabelXML1.Text = ".xml"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelXML1, True)
        Me.LabelDatenbank.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelDatenbank.Location = New System.Drawing.Point(714, 4)
        Me.LabelDatenbank.Name = "LabelDatenbank"
        Me.LabelDatenbank.Size = New System.Drawing.Size(216, 16)
        Me.LabelDatenbank.TabIndex = 4
        Me.LabelDatenbank.Text = "Fassadentyp"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelDatenbank, True)
        Me.ButtonResetConfig.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonResetConfig.Image = CType(resources.GetObject("ButtonResetConfig.Image"), System.Drawing.Image)
        Me.ButtonResetConfig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonResetConfig.Location = New System.Drawing.Point(714, 628)
        Me.ButtonResetConfig.Name = "ButtonResetConfig"
        Me.ButtonResetConfig.Size = New System.Drawing.Size(26, 26)
        Me.ButtonResetConfig.TabIndex = 24
        Me.ButtonResetConfig.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonResetConfig, True)
        Me.ButtonLoadTab2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLoadTab2.Image = CType(resources.GetObject("ButtonLoadTab2.Image"), System.Drawing.Image)
        Me.ButtonLoadTab2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonLoadTab2.Location = New System.Drawing.Point(740, 628)
        Me.ButtonLoadTab2.Name = "ButtonLoadTab2"
        Me.ButtonLoadTab2.Size = New System.Drawing.Size(26, 26)
        Me.ButtonLoadTab2.TabIndex = 25
        Me.ButtonLoadTab2.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonLoadTab2, True)
        Me.ButtonSaveTab2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonSaveTab2.Image = CType(resources.GetObject("ButtonSaveTab2.Image"), System.Drawing.Image)
        Me.ButtonSaveTab2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonSaveTab2.Location = New System.Drawing.Point(766, 628)
        Me.ButtonSaveTab2.Name = "ButtonSaveTab2"
        Me.ButtonSaveTab2.Size = New System.Drawing.Size(26, 26)
        Me.ButtonSaveTab2.TabIndex = 26
        Me.ButtonSaveTab2.TabStop = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonSaveTab2, True)
        Me.LabelPunkteing.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelPunkteing.Image = CType(resources.GetObject("LabelPunkteing.Image"), System.Drawing.Image)
        Me.LabelPunkteing.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.LabelPunkteing.Location = New System.Drawing.Point(714, 604)
        Me.LabelPunkteing.Name = "LabelPunkteing"
        Me.LabelPunkteing.Size = New System.Drawing.Size(24, 24)
        Me.LabelPunkteing.TabIndex = 19
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelPunkteing, True)
        Me.LabelOffsetx.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelOffsetx.Location = New System.Drawing.Point(750, 608)
        Me.LabelOffsetx.Name = "LabelOffsetx"
        Me.LabelOffsetx.Size = New System.Drawing.Size(44, 16)
        Me.LabelOffsetx.TabIndex = 20
        Me.LabelOffsetx.Text = "Offset x"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelOffsetx, True)
        Me.TextBoxOffsetx.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxOffsetx.Location = New System.Drawing.Point(798, 604)
        Me.TextBoxOffsetx.Name = "TextBoxOffsetx"
        Me.TextBoxOffsetx.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxOffsetx.TabIndex = 21
        Me.TextBoxOffsetx.Text = "0,025"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxOffsetx, True)
        Me.LabelOffsety.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelOffsety.Location = New System.Drawing.Point(842, 608)
        Me.LabelOffsety.Name = "LabelOffsety"
        Me.LabelOffsety.Size = New System.Drawing.Size(44, 16)
        Me.LabelOffsety.TabIndex = 22
        Me.LabelOffsety.Text = "Offset y"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelOffsety, True)
        Me.TextBoxOffsety.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxOffsety.Location = New System.Drawing.Point(890, 604)
        Me.TextBoxOffsety.Name = "TextBoxOffsety"
        Me.TextBoxOffsety.Size = New System.Drawing.Size(40, 20)
        Me.TextBoxOffsety.TabIndex = 23
        Me.TextBoxOffsety.Text = "0,025"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxOffsety, True)
        Me.LabelFasElemente.Location = New System.Drawing.Point(8, 4)
        Me.LabelFasElemente.Name = "LabelFasElemente"
        Me.LabelFasElemente.Size = New System.Drawing.Size(124, 16)
        Me.LabelFasElemente.TabIndex = 0
        Me.LabelFasElemente.Text = "Fassaden-Elemente"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelFasElemente, True)
        Me.LabelAbmessung.Location = New System.Drawing.Point(220, 4)
        Me.LabelAbmessung.Name = "LabelAbmessung"
        Me.LabelAbmessung.Size = New System.Drawing.Size(68, 16)
        Me.LabelAbmessung.TabIndex = 2
        Me.LabelAbmessung.Text = "Abmessung"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelAbmessung, True)
        Me.LabelCode.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelCode.Location = New System.Drawing.Point(136, 4)
        Me.LabelCode.Name = "LabelCode"
        Me.LabelCode.Size = New System.Drawing.Size(48, 16)
        Me.LabelCode.TabIndex = 1
        Me.LabelCode.Text = "Code"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelCode, True)
        Me.GroupBoxFElemente.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEGL)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxETL)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEFL)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEFR)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxETL)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxEFL)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxEFR)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxETR)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxEGL)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxETR)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxET2)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxET2)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxEFK)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEFK)
        Me.GroupBoxFElemente.Controls.Add(Me.Labelklammer1)
        Me.GroupBoxFElemente.Controls.Add(Me.Label5)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxTminx)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxTmaxx)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxFmin)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxFmaxx)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEGLmin)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEGLmax)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEGLVerh)
        Me.GroupBoxFElemente.Controls.Add(Me.LabelVerh)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxTmaxy)
        Me.GroupBoxFElemente.Controls.Add(Me.Labelxy3)
        Me.GroupBoxFElemente.Controls.Add(Me.Labelx1)
        Me.GroupBoxFElemente.Controls.Add(Me.Labely1)
        Me.GroupBoxFElemente.Controls.Add(Me.Labelx2)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxFmaxy)
        Me.GroupBoxFElemente.Controls.Add(Me.Labely2)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxTminy)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxEPA)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEPA)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxEFS)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEFS)
        Me.GroupBoxFElemente.Controls.Add(Me.CheckBoxEX)
        Me.GroupBoxFElemente.Controls.Add(Me.TextBoxEX)
        Me.GroupBoxFElemente.Controls.Add(Me.Label2)
        Me.GroupBoxFElemente.Controls.Add(Me.ListViewFelder)
        Me.GroupBoxFElemente.Location = New System.Drawing.Point(4, 88)
        Me.GroupBoxFElemente.Name = "GroupBoxFElemente"
        Me.GroupBoxFElemente.Size = New System.Drawing.Size(706, 280)
        Me.GroupBoxFElemente.TabIndex = 7
        Me.GroupBoxFElemente.TabStop = False
        Me.GroupBoxFElemente.Text = "Feld-Elemente"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxFElemente, True)
        Me.TextBoxEGL.Location = New System.Drawing.Point(132, 16)
        Me.TextBoxEGL.Name = "TextBoxEGL"
        Me.TextBoxEGL.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxEGL.TabIndex = 1
        Me.TextBoxEGL.Text = "E_GL"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEGL, True)
        Me.TextBoxETL.Location = New System.Drawing.Point(132, 64)
        Me.TextBoxETL.Name = "TextBoxETL"
        Me.TextBoxETL.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxETL.TabIndex = 11
        Me.TextBoxETL.Text = "E_TL"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxETL, True)
        Me.TextBoxEFL.Location = New System.Drawing.Point(132, 136)
        Me.TextBoxEFL.Name = "TextBoxEFL"
        Me.TextBoxEFL.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxEFL.TabIndex = 24
        Me.TextBoxEFL.Text = "E_FL"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEFL, True)
        Me.TextBoxEFR.Location = New System.Drawing.Point(132, 160)
        Me.TextBoxEFR.Name = "TextBoxEFR"
        Me.TextBoxEFR.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxEFR.TabIndex = 26
        Me.TextBoxEFR.Text = "E_FR"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEFR, True)
        Me.CheckBoxETL.Enabled = False
        Me.CheckBoxETL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxETL.Location = New System.Drawing.Point(8, 64)
        Me.CheckBoxETL.Name = "CheckBoxETL"
        Me.CheckBoxETL.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxETL.TabIndex = 10
        Me.CheckBoxETL.Text = "Tuer links"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxETL, True)
        Me.CheckBoxEFL.Enabled = False
        Me.CheckBoxEFL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEFL.Location = New System.Drawing.Point(8, 136)
        Me.CheckBoxEFL.Name = "CheckBoxEFL"
        Me.CheckBoxEFL.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxEFL.TabIndex = 23
        Me.CheckBoxEFL.Text = "Fenster links"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEFL, True)
        Me.CheckBoxEFR.Enabled = False
        Me.CheckBoxEFR.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEFR.Location = New System.Drawing.Point(8, 160)
        Me.CheckBoxEFR.Name = "CheckBoxEFR"
        Me.CheckBoxEFR.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxEFR.TabIndex = 25
        Me.CheckBoxEFR.Text = "Fenster rechts"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEFR, True)
        Me.CheckBoxETR.Enabled = False
        Me.CheckBoxETR.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxETR.Location = New System.Drawing.Point(8, 88)
        Me.CheckBoxETR.Name = "CheckBoxETR"
        Me.CheckBoxETR.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxETR.TabIndex = 12
        Me.CheckBoxETR.Text = "Tuer rechts"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxETR, True)
        Me.CheckBoxEGL.Enabled = False
        Me.CheckBoxEGL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEGL.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxEGL.Name = "CheckBoxEGL"
        Me.CheckBoxEGL.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxEGL.TabIndex = 0
        Me.CheckBoxEGL.Text = "GlasFeld"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEGL, True)
        Me.TextBoxETR.Location = New System.Drawing.Point(132, 88)
        Me.TextBoxETR.Name = "TextBoxETR"
        Me.TextBoxETR.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxETR.TabIndex = 13
        Me.TextBoxETR.Text = "E_TR"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxETR, True)
        Me.CheckBoxET2.Enabled = False
        Me.CheckBoxET2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxET2.Location = New System.Drawing.Point(8, 112)
        Me.CheckBoxET2.Name = "CheckBoxET2"
        Me.CheckBoxET2.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxET2.TabIndex = 14
        Me.CheckBoxET2.Text = "Tuer 2flg"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxET2, True)
        Me.TextBoxET2.Location = New System.Drawing.Point(132, 112)
        Me.TextBoxET2.Name = "TextBoxET2"
        Me.TextBoxET2.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxET2.TabIndex = 15
        Me.TextBoxET2.Text = "E_T2"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxET2, True)
        Me.CheckBoxEFK.Enabled = False
        Me.CheckBoxEFK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEFK.Location = New System.Drawing.Point(8, 184)
        Me.CheckBoxEFK.Name = "CheckBoxEFK"
        Me.CheckBoxEFK.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxEFK.TabIndex = 27
        Me.CheckBoxEFK.Text = "Kippfenster"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEFK, True)
        Me.TextBoxEFK.Location = New System.Drawing.Point(132, 184)
        Me.TextBoxEFK.Name = "TextBoxEFK"
        Me.TextBoxEFK.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxEFK.TabIndex = 28
        Me.TextBoxEFK.Text = "E_FK"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEFK, True)
        Me.Labelklammer1.Image = CType(resources.GetObject("Labelklammer1.Image"), System.Drawing.Image)
        Me.Labelklammer1.Location = New System.Drawing.Point(180, 136)
        Me.Labelklammer1.Name = "Labelklammer1"
        Me.Labelklammer1.Size = New System.Drawing.Size(12, 92)
        Me.Labelklammer1.TabIndex = 31
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelklammer1, True)
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(180, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 68)
        Me.Label5.TabIndex = 16
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label5, True)
        Me.TextBoxTminx.Location = New System.Drawing.Point(220, 76)
        Me.TextBoxTminx.Name = "TextBoxTminx"
        Me.TextBoxTminx.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxTminx.TabIndex = 18
        Me.TextBoxTminx.Text = "1,00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTminx, True)
        Me.TextBoxTmaxx.Location = New System.Drawing.Point(248, 76)
        Me.TextBoxTmaxx.Name = "TextBoxTmaxx"
        Me.TextBoxTmaxx.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxTmaxx.TabIndex = 19
        Me.TextBoxTmaxx.Text = "1,50"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTmaxx, True)
        Me.TextBoxFmin.Location = New System.Drawing.Point(220, 160)
        Me.TextBoxFmin.Name = "TextBoxFmin"
        Me.TextBoxFmin.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxFmin.TabIndex = 33
        Me.TextBoxFmin.Text = "0,20"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxFmin, True)
        Me.TextBoxFmaxx.Location = New System.Drawing.Point(248, 160)
        Me.TextBoxFmaxx.Name = "TextBoxFmaxx"
        Me.TextBoxFmaxx.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxFmaxx.TabIndex = 34
        Me.TextBoxFmaxx.Text = "1,50"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxFmaxx, True)
        Me.TextBoxEGLmin.Location = New System.Drawing.Point(216, 16)
        Me.TextBoxEGLmin.Name = "TextBoxEGLmin"
        Me.TextBoxEGLmin.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxEGLmin.TabIndex = 6
        Me.TextBoxEGLmin.Text = "0,15"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEGLmin, True)
        Me.TextBoxEGLmax.Location = New System.Drawing.Point(248, 16)
        Me.TextBoxEGLmax.Name = "TextBoxEGLmax"
        Me.TextBoxEGLmax.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxEGLmax.TabIndex = 7
        Me.TextBoxEGLmax.Text = "3,00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEGLmax, True)

    End Sub

#End Region

End Class
