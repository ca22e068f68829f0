Imports NALLCOMSERVERLib

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()

        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Fassadenmodellierer))
        Me.TextBoxEGLVerh.Location = New System.Drawing.Point(248, 40)
        Me.TextBoxEGLVerh.Name = "TextBoxEGLVerh"
        Me.TextBoxEGLVerh.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxEGLVerh.TabIndex = 9
        Me.TextBoxEGLVerh.Text = "10"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEGLVerh, True)
        Me.LabelVerh.Location = New System.Drawing.Point(228, 44)
        Me.LabelVerh.Name = "LabelVerh"
        Me.LabelVerh.Size = New System.Drawing.Size(20, 16)
        Me.LabelVerh.TabIndex = 8
        Me.LabelVerh.Text = "1 :"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelVerh, True)
        Me.TextBoxTmaxy.Location = New System.Drawing.Point(248, 100)
        Me.TextBoxTmaxy.Name = "TextBoxTmaxy"
        Me.TextBoxTmaxy.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxTmaxy.TabIndex = 22
        Me.TextBoxTmaxy.Text = "3,00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTmaxy, True)
        Me.Labelxy3.Location = New System.Drawing.Point(192, 20)
        Me.Labelxy3.Name = "Labelxy3"
        Me.Labelxy3.Size = New System.Drawing.Size(20, 16)
        Me.Labelxy3.TabIndex = 5
        Me.Labelxy3.Text = "x/y"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelxy3, True)
        Me.Labelx1.Location = New System.Drawing.Point(192, 80)
        Me.Labelx1.Name = "Labelx1"
        Me.Labelx1.Size = New System.Drawing.Size(20, 16)
        Me.Labelx1.TabIndex = 17
        Me.Labelx1.Text = "x"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelx1, True)
        Me.Labely1.Location = New System.Drawing.Point(192, 104)
        Me.Labely1.Name = "Labely1"
        Me.Labely1.Size = New System.Drawing.Size(20, 16)
        Me.Labely1.TabIndex = 20
        Me.Labely1.Text = "y"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labely1, True)
        Me.Labelx2.Location = New System.Drawing.Point(192, 164)
        Me.Labelx2.Name = "Labelx2"
        Me.Labelx2.Size = New System.Drawing.Size(20, 16)
        Me.Labelx2.TabIndex = 32
        Me.Labelx2.Text = "x"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelx2, True)
        Me.TextBoxFmaxy.Location = New System.Drawing.Point(248, 184)
        Me.TextBoxFmaxy.Name = "TextBoxFmaxy"
        Me.TextBoxFmaxy.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxFmaxy.TabIndex = 36
        Me.TextBoxFmaxy.Text = "2,50"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxFmaxy, True)
        Me.Labely2.Location = New System.Drawing.Point(192, 188)
        Me.Labely2.Name = "Labely2"
        Me.Labely2.Size = New System.Drawing.Size(20, 16)
        Me.Labely2.TabIndex = 35
        Me.Labely2.Text = "y"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labely2, True)
        Me.TextBoxTminy.Location = New System.Drawing.Point(220, 100)
        Me.TextBoxTminy.Name = "TextBoxTminy"
        Me.TextBoxTminy.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxTminy.TabIndex = 21
        Me.TextBoxTminy.Text = "2,00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTminy, True)
        Me.CheckBoxEPA.Enabled = False
        Me.CheckBoxEPA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEPA.Location = New System.Drawing.Point(8, 40)
        Me.CheckBoxEPA.Name = "CheckBoxEPA"
        Me.CheckBoxEPA.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxEPA.TabIndex = 2
        Me.CheckBoxEPA.Text = "Panel"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEPA, True)
        Me.TextBoxEPA.Location = New System.Drawing.Point(132, 40)
        Me.TextBoxEPA.Name = "TextBoxEPA"
        Me.TextBoxEPA.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxEPA.TabIndex = 3
        Me.TextBoxEPA.Text = "E_PA"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEPA, True)
        Me.CheckBoxEFS.Enabled = False
        Me.CheckBoxEFS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEFS.Location = New System.Drawing.Point(8, 208)
        Me.CheckBoxEFS.Name = "CheckBoxEFS"
        Me.CheckBoxEFS.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxEFS.TabIndex = 29
        Me.CheckBoxEFS.Text = "Schwenkfenster"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEFS, True)
        Me.TextBoxEFS.Location = New System.Drawing.Point(132, 208)
        Me.TextBoxEFS.Name = "TextBoxEFS"
        Me.TextBoxEFS.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxEFS.TabIndex = 30
        Me.TextBoxEFS.Text = "E_FS"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEFS, True)
        Me.CheckBoxEX.Enabled = False
        Me.CheckBoxEX.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxEX.Location = New System.Drawing.Point(8, 232)
        Me.CheckBoxEX.Name = "CheckBoxEX"
        Me.CheckBoxEX.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxEX.TabIndex = 37
        Me.CheckBoxEX.Text = "LeerFeld"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEX, True)
        Me.TextBoxEX.Location = New System.Drawing.Point(132, 232)
        Me.TextBoxEX.Name = "TextBoxEX"
        Me.TextBoxEX.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxEX.TabIndex = 38
        Me.TextBoxEX.Text = "E_X"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEX, True)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.Location = New System.Drawing.Point(180, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 44)
        Me.Label2.TabIndex = 4
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label2, True)
        Me.ListViewFelder.AllowColumnReorder = True
        Me.ListViewFelder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewFelder.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.EAnzahl, Me.FeldGroesseH, Me.FeldGroesseV, Me.FeldFlaeche, Me.FeldElementTyp})
        Me.ListViewFelder.FullRowSelect = True
        Me.ListViewFelder.Location = New System.Drawing.Point(284, 12)
        Me.ListViewFelder.Name = "ListViewFelder"
        Me.ListViewFelder.Size = New System.Drawing.Size(414, 260)
        Me.ListViewFelder.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewFelder.TabIndex = 39
        Me.ListViewFelder.View = System.Windows.Forms.View.Details
        Me.EAnzahl.Text = "Anzahl"
        Me.EAnzahl.Width = 50
        Me.FeldGroesseH.Text = "GrösseH"
        Me.FeldGroesseH.Width = 72
        Me.FeldGroesseV.Text = "GrösseV"
        Me.FeldGroesseV.Width = 72
        Me.FeldFlaeche.Text = "Fläche"
        Me.FeldElementTyp.Text = "ElementTyp"
        Me.FeldElementTyp.Width = 128
        Me.GroupBoxHElemente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxHElemente.Controls.Add(Me.Labelxy1)
        Me.GroupBoxHElemente.Controls.Add(Me.Labelklammer)
        Me.GroupBoxHElemente.Controls.Add(Me.CheckBoxHPR)
        Me.GroupBoxHElemente.Controls.Add(Me.TextBoxHPR)
        Me.GroupBoxHElemente.Controls.Add(Me.TextBoxHFU)
        Me.GroupBoxHElemente.Controls.Add(Me.TextBoxHDS)
        Me.GroupBoxHElemente.Controls.Add(Me.TextBoxHZA)
        Me.GroupBoxHElemente.Controls.Add(Me.TextBoxHFB)
        Me.GroupBoxHElemente.Controls.Add(Me.CheckBoxHFU)
        Me.GroupBoxHElemente.Controls.Add(Me.CheckBoxHDS)
        Me.GroupBoxHElemente.Controls.Add(Me.CheckBoxHZA)
        Me.GroupBoxHElemente.Controls.Add(Me.CheckBoxHFB)
        Me.GroupBoxHElemente.Controls.Add(Me.TextBoxHPRmin)
        Me.GroupBoxHElemente.Controls.Add(Me.TextBoxHPRmax)
        Me.GroupBoxHElemente.Controls.Add(Me.ListViewHElemente)
        Me.GroupBoxHElemente.Location = New System.Drawing.Point(4, 372)
        Me.GroupBoxHElemente.Name = "GroupBoxHElemente"
        Me.GroupBoxHElemente.Size = New System.Drawing.Size(706, 140)
        Me.GroupBoxHElemente.TabIndex = 8
        Me.GroupBoxHElemente.TabStop = False
        Me.GroupBoxHElemente.Text = "Horizontale Elemente"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxHElemente, True)
        Me.Labelxy1.Location = New System.Drawing.Point(196, 68)
        Me.Labelxy1.Name = "Labelxy1"
        Me.Labelxy1.Size = New System.Drawing.Size(20, 16)
        Me.Labelxy1.TabIndex = 11
        Me.Labelxy1.Text = "x/y"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelxy1, True)
        Me.Labelklammer.Image = CType(resources.GetObject("Labelklammer.Image"), System.Drawing.Image)
        Me.Labelklammer.Location = New System.Drawing.Point(180, 16)
        Me.Labelklammer.Name = "Labelklammer"
        Me.Labelklammer.Size = New System.Drawing.Size(12, 116)
        Me.Labelklammer.TabIndex = 10
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelklammer, True)
        Me.CheckBoxHPR.Enabled = False
        Me.CheckBoxHPR.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxHPR.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxHPR.Name = "CheckBoxHPR"
        Me.CheckBoxHPR.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxHPR.TabIndex = 0
        Me.CheckBoxHPR.Text = "Riegel"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxHPR, True)
        Me.TextBoxHPR.Location = New System.Drawing.Point(132, 16)
        Me.TextBoxHPR.Name = "TextBoxHPR"
        Me.TextBoxHPR.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxHPR.TabIndex = 1
        Me.TextBoxHPR.Text = "H_PR"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxHPR, True)
        Me.TextBoxHFU.Location = New System.Drawing.Point(132, 40)
        Me.TextBoxHFU.Name = "TextBoxHFU"
        Me.TextBoxHFU.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxHFU.TabIndex = 3
        Me.TextBoxHFU.Text = "H_FU"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxHFU, True)
        Me.TextBoxHDS.Location = New System.Drawing.Point(132, 64)
        Me.TextBoxHDS.Name = "TextBoxHDS"
        Me.TextBoxHDS.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxHDS.TabIndex = 5
        Me.TextBoxHDS.Text = "H_DS"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxHDS, True)
        Me.TextBoxHZA.Location = New System.Drawing.Point(132, 88)
        Me.TextBoxHZA.Name = "TextBoxHZA"
        Me.TextBoxHZA.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxHZA.TabIndex = 7
        Me.TextBoxHZA.Text = "H_ZA"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxHZA, True)
        Me.TextBoxHFB.Location = New System.Drawing.Point(132, 112)
        Me.TextBoxHFB.Name = "TextBoxHFB"
        Me.TextBoxHFB.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxHFB.TabIndex = 9
        Me.TextBoxHFB.Text = "H_FB"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxHFB, True)
        Me.CheckBoxHFU.Enabled = False
        Me.CheckBoxHFU.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxHFU.Location = New System.Drawing.Point(8, 40)
        Me.CheckBoxHFU.Name = "CheckBoxHFU"
        Me.CheckBoxHFU.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxHFU.TabIndex = 2
        Me.CheckBoxHFU.Text = "Fuge"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxHFU, True)
        Me.CheckBoxHDS.Enabled = False
        Me.CheckBoxHDS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxHDS.Location = New System.Drawing.Point(8, 64)
        Me.CheckBoxHDS.Name = "CheckBoxHDS"
        Me.CheckBoxHDS.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxHDS.TabIndex = 4
        Me.CheckBoxHDS.Text = "Deckschale"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxHDS, True)
        Me.CheckBoxHZA.Enabled = False
        Me.CheckBoxHZA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxHZA.Location = New System.Drawing.Point(8, 88)
        Me.CheckBoxHZA.Name = "CheckBoxHZA"
        Me.CheckBoxHZA.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxHZA.TabIndex = 6
        Me.CheckBoxHZA.Text = "Anschluss oben"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxHZA, True)
        Me.CheckBoxHFB.Enabled = False
        Me.CheckBoxHFB.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxHFB.Location = New System.Drawing.Point(8, 112)
        Me.CheckBoxHFB.Name = "CheckBoxHFB"
        Me.CheckBoxHFB.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxHFB.TabIndex = 8
        Me.CheckBoxHFB.Text = "Anschluss unten"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxHFB, True)
        Me.TextBoxHPRmin.Location = New System.Drawing.Point(216, 64)
        Me.TextBoxHPRmin.Name = "TextBoxHPRmin"
        Me.TextBoxHPRmin.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxHPRmin.TabIndex = 12
        Me.TextBoxHPRmin.Text = "0,10"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxHPRmin, True)
        Me.TextBoxHPRmax.Location = New System.Drawing.Point(248, 64)
        Me.TextBoxHPRmax.Name = "TextBoxHPRmax"
        Me.TextBoxHPRmax.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxHPRmax.TabIndex = 13
        Me.TextBoxHPRmax.Text = "6,00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxHPRmax, True)
        Me.ListViewHElemente.AllowColumnReorder = True
        Me.ListViewHElemente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewHElemente.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.HAnzahl, Me.HLaenge, Me.HElementTyp})
        Me.ListViewHElemente.FullRowSelect = True
        Me.ListViewHElemente.Location = New System.Drawing.Point(284, 12)
        Me.ListViewHElemente.Name = "ListViewHElemente"
        Me.ListViewHElemente.Size = New System.Drawing.Size(414, 120)
        Me.ListViewHElemente.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewHElemente.TabIndex = 14
        Me.ListViewHElemente.View = System.Windows.Forms.View.Details
        Me.HAnzahl.Text = "Anzahl"
        Me.HAnzahl.Width = 50
        Me.HLaenge.Text = "Länge"
        Me.HElementTyp.Text = "ElementTyp"
        Me.HElementTyp.Width = 140
        Me.GroupBoxVElemente.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxVElemente.Controls.Add(Me.CheckBoxVPR)
        Me.GroupBoxVElemente.Controls.Add(Me.TextBoxVPR)
        Me.GroupBoxVElemente.Controls.Add(Me.TextBoxVFU)
        Me.GroupBoxVElemente.Controls.Add(Me.TextBoxVDS)
        Me.GroupBoxVElemente.Controls.Add(Me.TextBoxVZL)
        Me.GroupBoxVElemente.Controls.Add(Me.CheckBoxVFU)
        Me.GroupBoxVElemente.Controls.Add(Me.CheckBoxVDS)
        Me.GroupBoxVElemente.Controls.Add(Me.CheckBoxVZL)
        Me.GroupBoxVElemente.Controls.Add(Me.CheckBoxVZR)
        Me.GroupBoxVElemente.Controls.Add(Me.TextBoxVZR)
        Me.GroupBoxVElemente.Controls.Add(Me.Label3)
        Me.GroupBoxVElemente.Controls.Add(Me.TextBoxVPRmin)
        Me.GroupBoxVElemente.Controls.Add(Me.TextBoxVPRmax)
        Me.GroupBoxVElemente.Controls.Add(Me.Labelxy2)
        Me.GroupBoxVElemente.Controls.Add(Me.ListViewVElemente)
        Me.GroupBoxVElemente.Location = New System.Drawing.Point(4, 516)
        Me.GroupBoxVElemente.Name = "GroupBoxVElemente"
        Me.GroupBoxVElemente.Size = New System.Drawing.Size(706, 140)
        Me.GroupBoxVElemente.TabIndex = 9
        Me.GroupBoxVElemente.TabStop = False
        Me.GroupBoxVElemente.Text = "Vertikale Elemente"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxVElemente, True)
        Me.CheckBoxVPR.Enabled = False
        Me.CheckBoxVPR.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxVPR.Location = New System.Drawing.Point(8, 16)
        Me.CheckBoxVPR.Name = "CheckBoxVPR"
        Me.CheckBoxVPR.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxVPR.TabIndex = 0
        Me.CheckBoxVPR.Text = "Pfosten"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxVPR, True)
        Me.TextBoxVPR.Location = New System.Drawing.Point(132, 16)
        Me.TextBoxVPR.Name = "TextBoxVPR"
        Me.TextBoxVPR.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxVPR.TabIndex = 1
        Me.TextBoxVPR.Text = "V_PR"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVPR, True)
        Me.TextBoxVFU.Location = New System.Drawing.Point(132, 40)
        Me.TextBoxVFU.Name = "TextBoxVFU"
        Me.TextBoxVFU.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxVFU.TabIndex = 3
        Me.TextBoxVFU.Text = "V_FU"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVFU, True)
        Me.TextBoxVDS.Location = New System.Drawing.Point(132, 64)
        Me.TextBoxVDS.Name = "TextBoxVDS"
        Me.TextBoxVDS.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxVDS.TabIndex = 5
        Me.TextBoxVDS.Text = "V_DS"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVDS, True)
        Me.TextBoxVZL.Location = New System.Drawing.Point(132, 88)
        Me.TextBoxVZL.Name = "TextBoxVZL"
        Me.TextBoxVZL.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxVZL.TabIndex = 7
        Me.TextBoxVZL.Text = "V_ZL"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVZL, True)
        Me.CheckBoxVFU.Enabled = False
        Me.CheckBoxVFU.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxVFU.Location = New System.Drawing.Point(8, 40)
        Me.CheckBoxVFU.Name = "CheckBoxVFU"
        Me.CheckBoxVFU.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxVFU.TabIndex = 2
        Me.CheckBoxVFU.Text = "Fuge"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxVFU, True)
        Me.CheckBoxVDS.Enabled = False
        Me.CheckBoxVDS.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxVDS.Location = New System.Drawing.Point(8, 64)
        Me.CheckBoxVDS.Name = "CheckBoxVDS"
        Me.CheckBoxVDS.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxVDS.TabIndex = 4
        Me.CheckBoxVDS.Text = "Deckschale"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxVDS, True)
        Me.CheckBoxVZL.Enabled = False
        Me.CheckBoxVZL.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxVZL.Location = New System.Drawing.Point(8, 88)
        Me.CheckBoxVZL.Name = "CheckBoxVZL"
        Me.CheckBoxVZL.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxVZL.TabIndex = 6
        Me.CheckBoxVZL.Text = "Anschluss links"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxVZL, True)
        Me.CheckBoxVZR.Enabled = False
        Me.CheckBoxVZR.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBoxVZR.Location = New System.Drawing.Point(8, 112)
        Me.CheckBoxVZR.Name = "CheckBoxVZR"
        Me.CheckBoxVZR.Size = New System.Drawing.Size(120, 24)
        Me.CheckBoxVZR.TabIndex = 8
        Me.CheckBoxVZR.Text = "Anschluss rechts"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxVZR, True)
        Me.TextBoxVZR.Location = New System.Drawing.Point(132, 112)
        Me.TextBoxVZR.Name = "TextBoxVZR"
        Me.TextBoxVZR.Size = New System.Drawing.Size(44, 20)
        Me.TextBoxVZR.TabIndex = 9
        Me.TextBoxVZR.Text = "V_ZR"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVZR, True)
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(180, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 116)
        Me.Label3.TabIndex = 10
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Label3, True)
        Me.TextBoxVPRmin.Location = New System.Drawing.Point(212, 64)
        Me.TextBoxVPRmin.Name = "TextBoxVPRmin"
        Me.TextBoxVPRmin.Size = New System.Drawing.Size(32, 20)
        Me.TextBoxVPRmin.TabIndex = 12
        Me.TextBoxVPRmin.Text = "0,10"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVPRmin, True)
        Me.TextBoxVPRmax.Location = New System.Drawing.Point(252, 64)
        Me.TextBoxVPRmax.Name = "TextBoxVPRmax"
        Me.TextBoxVPRmax.Size = New System.Drawing.Size(28, 20)
        Me.TextBoxVPRmax.TabIndex = 13
        Me.TextBoxVPRmax.Text = "6,00"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxVPRmax, True)
        Me.Labelxy2.Location = New System.Drawing.Point(192, 68)
        Me.Labelxy2.Name = "Labelxy2"
        Me.Labelxy2.Size = New System.Drawing.Size(20, 16)
        Me.Labelxy2.TabIndex = 11
        Me.Labelxy2.Text = "x/y"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Labelxy2, True)
        Me.ListViewVElemente.AllowColumnReorder = True
        Me.ListViewVElemente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewVElemente.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.VAnzahl, Me.VLaenge, Me.VElementTyp})
        Me.ListViewVElemente.FullRowSelect = True
        Me.ListViewVElemente.Location = New System.Drawing.Point(284, 12)
        Me.ListViewVElemente.Name = "ListViewVElemente"
        Me.ListViewVElemente.Size = New System.Drawing.Size(414, 120)
        Me.ListViewVElemente.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewVElemente.TabIndex = 14
        Me.ListViewVElemente.View = System.Windows.Forms.View.Details
        Me.VAnzahl.Text = "Anzahl"
        Me.VAnzahl.Width = 50
        Me.VLaenge.Text = "Länge"
        Me.VElementTyp.Text = "ElementTyp"
        Me.VElementTyp.Width = 140
        Me.Buttontest2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Buttontest2.Location = New System.Drawing.Point(868, 92)
        Me.Buttontest2.Name = "Buttontest2"
        Me.Buttontest2.Size = New System.Drawing.Size(60, 24)
        Me.Buttontest2.TabIndex = 9
        Me.Buttontest2.Text = "Export"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.Buttontest2, True)
        Me.VisualStyleLinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VisualStyleLinkLabel1.Location = New System.Drawing.Point(8, 696)
        Me.VisualStyleLinkLabel1.Name = "VisualStyleLinkLabel1"
        Me.VisualStyleLinkLabel1.Size = New System.Drawing.Size(344, 16)
        Me.VisualStyleLinkLabel1.TabIndex = 2
        Me.VisualStyleLinkLabel1.TabStop = False
        Me.VisualStyleLinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonInternetShop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonInternetShop.Image = CType(resources.GetObject("ButtonInternetShop.Image"), System.Drawing.Image)
        Me.ButtonInternetShop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonInternetShop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonInternetShop.Location = New System.Drawing.Point(8, 692)
        Me.ButtonInternetShop.Name = "ButtonInternetShop"
        Me.ButtonInternetShop.Size = New System.Drawing.Size(200, 26)
        Me.ButtonInternetShop.TabIndex = 1
        Me.ButtonInternetShop.TabStop = False
        Me.ButtonInternetShop.Text = "Hersteller-Kataloge"
        Me.ButtonInternetShop.Visible = False
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonInternetShop, True)
        Me.SaveFileDialogXML.DefaultExt = "fas"
        Me.SaveFileDialogXML.Filter = "Fassaden-Dateien|*.fas"
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonOK.Location = New System.Drawing.Point(796, 692)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(72, 26)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonOK, True)
        Me.OpenFileDialogCfg.DefaultExt = "fcg"
        Me.OpenFileDialogCfg.Filter = "FassadenConfig-Dateien (*.fcg)|*.fcg"
        Me.SaveFileDialogCfg.DefaultExt = "fcg"
        Me.SaveFileDialogCfg.Filter = "FassadenConfig-Dateien (*.fcg)|*.fcg"
        Me.StatusBar1.Location = New System.Drawing.Point(0, 723)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(956, 18)
        Me.StatusBar1.TabIndex = 5
        Me.StatusBar1.Text = "Drücken Sie F1, um Hilfe zu erhalten."
        Me.AllowDrop = True
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ButtonAbbrechen
        Me.ClientSize = New System.Drawing.Size(956, 741)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ButtonInternetShop)
        Me.Controls.Add(Me.ButtonAbbrechen)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.VisualStyleLinkLabel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(964, 768)
        Me.Name = "Fassadenmodellierer"
        Me.Text = "Fassadenmodellierer"
        Me.PanelSeite.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelElement.ResumeLayout(False)
        Me.GroupBoxVHElemente.ResumeLayout(False)
        Me.GroupBoxFixH.ResumeLayout(False)
        Me.PanelFixV.ResumeLayout(False)
        Me.PanelFixH.ResumeLayout(False)
        Me.GroupBoxEPosition.ResumeLayout(False)
        Me.PanelPositionH.ResumeLayout(False)
        CType(Me.NumericUpDownEPositionH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPositionV.ResumeLayout(False)
        CType(Me.NumericUpDownEPositionV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupEGroesse.ResumeLayout(False)
        Me.PanelGroesseH.ResumeLayout(False)
        Me.PanelGroesseV.ResumeLayout(False)
        Me.GroupBoxETeilung.ResumeLayout(False)
        Me.PanelTeilungH.ResumeLayout(False)
        CType(Me.NumericUpDownETeilungH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTeilungV.ResumeLayout(False)
        CType(Me.NumericUpDownETeilungV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxEVerbindung.ResumeLayout(False)
        Me.GroupBoxElTyp.ResumeLayout(False)
        Me.GroupBoxFTyp.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageGeometrie.ResumeLayout(False)
        Me.TabPageElemente.ResumeLayout(False)
        Me.GroupBoxFassade.ResumeLayout(False)
        Me.GroupBoxFElemente.ResumeLayout(False)
        Me.GroupBoxHElemente.ResumeLayout(False)
        Me.GroupBoxVElemente.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub 'InitializeComponentPart4
#End Region

End Class
