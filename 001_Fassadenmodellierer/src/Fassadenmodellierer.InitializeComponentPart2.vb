Imports System.Math
Imports System.Environment


Imports Skybound.VisualStyles

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Fassadenmodellierer))
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.NumericUpDownEPositionH, True)
    '
    'PanelPositionV
    '
    Me.PanelPositionV.Controls.Add(Me.LabelEPositionV)
    Me.PanelPositionV.Controls.Add(Me.NumericUpDownEPositionV)
    Me.PanelPositionV.Location = New System.Drawing.Point(4, 48)
    Me.PanelPositionV.Name = "PanelPositionV"
    Me.PanelPositionV.Size = New System.Drawing.Size(68, 32)
    Me.PanelPositionV.TabIndex = 8
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelPositionV, True)
    '
    'LabelEPositionV
    '
    Me.LabelEPositionV.Image = CType(resources.GetObject("LabelEPositionV.Image"), System.Drawing.Image)
    Me.LabelEPositionV.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.LabelEPositionV.Location = New System.Drawing.Point(4, 8)
    Me.LabelEPositionV.Name = "LabelEPositionV"
    Me.LabelEPositionV.Size = New System.Drawing.Size(18, 18)
    Me.LabelEPositionV.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelEPositionV, True)
    '
    'NumericUpDownEPositionV
    '
    Me.NumericUpDownEPositionV.Location = New System.Drawing.Point(24, 8)
    Me.NumericUpDownEPositionV.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
    Me.NumericUpDownEPositionV.Name = "NumericUpDownEPositionV"
    Me.NumericUpDownEPositionV.Size = New System.Drawing.Size(40, 20)
    Me.NumericUpDownEPositionV.TabIndex = 1
    Me.NumericUpDownEPositionV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.NumericUpDownEPositionV.Value = New Decimal(New Integer() {1, 0, 0, 0})
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.NumericUpDownEPositionV, True)
    '
    'GroupEGroesse
    '
    Me.GroupEGroesse.Controls.Add(Me.PanelGroesseH)
    Me.GroupEGroesse.Controls.Add(Me.PanelGroesseV)
    Me.GroupEGroesse.Location = New System.Drawing.Point(80, 4)
    Me.GroupEGroesse.Name = "GroupEGroesse"
    Me.GroupEGroesse.Size = New System.Drawing.Size(112, 84)
    Me.GroupEGroesse.TabIndex = 1
    Me.GroupEGroesse.TabStop = False
    Me.GroupEGroesse.Text = "Grösse"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupEGroesse, True)
    '
    'PanelGroesseH
    '
    Me.PanelGroesseH.Controls.Add(Me.LabelEGroesseH)
    Me.PanelGroesseH.Controls.Add(Me.TextBoxEGroesseH)
    Me.PanelGroesseH.Controls.Add(Me.CheckBoxEqualH)
    Me.PanelGroesseH.Location = New System.Drawing.Point(4, 16)
    Me.PanelGroesseH.Name = "PanelGroesseH"
    Me.PanelGroesseH.Size = New System.Drawing.Size(104, 32)
    Me.PanelGroesseH.TabIndex = 7
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelGroesseH, True)
    '
    'LabelEGroesseH
    '
    Me.LabelEGroesseH.Image = CType(resources.GetObject("LabelEGroesseH.Image"), System.Drawing.Image)
    Me.LabelEGroesseH.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.LabelEGroesseH.Location = New System.Drawing.Point(4, 8)
    Me.LabelEGroesseH.Name = "LabelEGroesseH"
    Me.LabelEGroesseH.Size = New System.Drawing.Size(18, 18)
    Me.LabelEGroesseH.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelEGroesseH, True)
    '
    'TextBoxEGroesseH
    '
    Me.TextBoxEGroesseH.Location = New System.Drawing.Point(24, 8)
    Me.TextBoxEGroesseH.Name = "TextBoxEGroesseH"
    Me.TextBoxEGroesseH.Size = New System.Drawing.Size(48, 20)
    Me.TextBoxEGroesseH.TabIndex = 0
    Me.TextBoxEGroesseH.Text = "3,000"
    Me.TextBoxEGroesseH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEGroesseH, True)
    '
    'CheckBoxEqualH
    '
    Me.CheckBoxEqualH.Appearance = System.Windows.Forms.Appearance.Button
    Me.CheckBoxEqualH.Checked = True
    Me.CheckBoxEqualH.CheckState = System.Windows.Forms.CheckState.Checked
    Me.CheckBoxEqualH.Image = CType(resources.GetObject("CheckBoxEqualH.Image"), System.Drawing.Image)
    Me.CheckBoxEqualH.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.CheckBoxEqualH.Location = New System.Drawing.Point(76, 4)
    Me.CheckBoxEqualH.Name = "CheckBoxEqualH"
    Me.CheckBoxEqualH.Size = New System.Drawing.Size(26, 26)
    Me.CheckBoxEqualH.TabIndex = 1
    Me.CheckBoxEqualH.TabStop = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEqualH, True)
    '
    'PanelGroesseV
    '
    Me.PanelGroesseV.Controls.Add(Me.LabelEGroesseV)
    Me.PanelGroesseV.Controls.Add(Me.TextBoxEGroesseV)
    Me.PanelGroesseV.Controls.Add(Me.CheckBoxEqualV)
    Me.PanelGroesseV.Location = New System.Drawing.Point(4, 48)
    Me.PanelGroesseV.Name = "PanelGroesseV"
    Me.PanelGroesseV.Size = New System.Drawing.Size(104, 32)
    Me.PanelGroesseV.TabIndex = 7
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelGroesseV, True)
    '
    'LabelEGroesseV
    '
    Me.LabelEGroesseV.Image = CType(resources.GetObject("LabelEGroesseV.Image"), System.Drawing.Image)
    Me.LabelEGroesseV.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.LabelEGroesseV.Location = New System.Drawing.Point(4, 8)
    Me.LabelEGroesseV.Name = "LabelEGroesseV"
    Me.LabelEGroesseV.Size = New System.Drawing.Size(18, 18)
    Me.LabelEGroesseV.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelEGroesseV, True)
    '
    'TextBoxEGroesseV
    '
    Me.TextBoxEGroesseV.Location = New System.Drawing.Point(24, 8)
    Me.TextBoxEGroesseV.Name = "TextBoxEGroesseV"
    Me.TextBoxEGroesseV.Size = New System.Drawing.Size(48, 20)
    Me.TextBoxEGroesseV.TabIndex = 2
    Me.TextBoxEGroesseV.Text = "3,000"
    Me.TextBoxEGroesseV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxEGroesseV, True)
    '
    'CheckBoxEqualV
    '
    Me.CheckBoxEqualV.Appearance = System.Windows.Forms.Appearance.Button
    Me.CheckBoxEqualV.Checked = True
    Me.CheckBoxEqualV.CheckState = System.Windows.Forms.CheckState.Checked
    Me.CheckBoxEqualV.Image = CType(resources.GetObject("CheckBoxEqualV.Image"), System.Drawing.Image)
    Me.CheckBoxEqualV.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.CheckBoxEqualV.Location = New System.Drawing.Point(76, 4)
    Me.CheckBoxEqualV.Name = "CheckBoxEqualV"
    Me.CheckBoxEqualV.Size = New System.Drawing.Size(26, 26)
    Me.CheckBoxEqualV.TabIndex = 3
    Me.CheckBoxEqualV.TabStop = False
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.CheckBoxEqualV, True)
    '
    'GroupBoxETeilung
    '
    Me.GroupBoxETeilung.Controls.Add(Me.PanelTeilungH)
    Me.GroupBoxETeilung.Controls.Add(Me.PanelTeilungV)
    Me.GroupBoxETeilung.Location = New System.Drawing.Point(264, 4)
    Me.GroupBoxETeilung.Name = "GroupBoxETeilung"
    Me.GroupBoxETeilung.Size = New System.Drawing.Size(284, 84)
    Me.GroupBoxETeilung.TabIndex = 3
    Me.GroupBoxETeilung.TabStop = False
    Me.GroupBoxETeilung.Text = "Teilung"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxETeilung, True)
    '
    'PanelTeilungH
    '
    Me.PanelTeilungH.Controls.Add(Me.LabelETeilungH)
    Me.PanelTeilungH.Controls.Add(Me.NumericUpDownETeilungH)
    Me.PanelTeilungH.Controls.Add(Me.TextBoxTeilungsGroesseH)
    Me.PanelTeilungH.Controls.Add(Me.RadioButtonHTeilungAE)
    Me.PanelTeilungH.Controls.Add(Me.RadioButtonHTeilungA)
    Me.PanelTeilungH.Controls.Add(Me.RadioButtonHTeilungM)
    Me.PanelTeilungH.Controls.Add(Me.RadioButtonHTeilungE)
    Me.PanelTeilungH.Controls.Add(Me.TextBoxTeilungRestH)
    Me.PanelTeilungH.Location = New System.Drawing.Point(4, 16)
    Me.PanelTeilungH.Name = "PanelTeilungH"
    Me.PanelTeilungH.Size = New System.Drawing.Size(276, 32)
    Me.PanelTeilungH.TabIndex = 7
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelTeilungH, True)
    '
    'LabelETeilungH
    '
    Me.LabelETeilungH.Image = CType(resources.GetObject("LabelETeilungH.Image"), System.Drawing.Image)
    Me.LabelETeilungH.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.LabelETeilungH.Location = New System.Drawing.Point(8, 8)
    Me.LabelETeilungH.Name = "LabelETeilungH"
    Me.LabelETeilungH.Size = New System.Drawing.Size(18, 18)
    Me.LabelETeilungH.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelETeilungH, True)
    '
    'NumericUpDownETeilungH
    '
    Me.NumericUpDownETeilungH.Location = New System.Drawing.Point(28, 8)
    Me.NumericUpDownETeilungH.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.NumericUpDownETeilungH.Name = "NumericUpDownETeilungH"
    Me.NumericUpDownETeilungH.Size = New System.Drawing.Size(40, 20)
    Me.NumericUpDownETeilungH.TabIndex = 0
    Me.NumericUpDownETeilungH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.NumericUpDownETeilungH.Value = New Decimal(New Integer() {3, 0, 0, 0})
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.NumericUpDownETeilungH, True)
    '
    'TextBoxTeilungsGroesseH
    '
    Me.TextBoxTeilungsGroesseH.Location = New System.Drawing.Point(70, 8)
    Me.TextBoxTeilungsGroesseH.Name = "TextBoxTeilungsGroesseH"
    Me.TextBoxTeilungsGroesseH.Size = New System.Drawing.Size(48, 20)
    Me.TextBoxTeilungsGroesseH.TabIndex = 1
    Me.TextBoxTeilungsGroesseH.Text = "1,000"
    Me.TextBoxTeilungsGroesseH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTeilungsGroesseH, True)
    '
    'RadioButtonHTeilungAE
    '
    Me.RadioButtonHTeilungAE.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonHTeilungAE.Checked = True
    Me.RadioButtonHTeilungAE.Image = CType(resources.GetObject("RadioButtonHTeilungAE.Image"), System.Drawing.Image)
    Me.RadioButtonHTeilungAE.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonHTeilungAE.Location = New System.Drawing.Point(120, 4)
    Me.RadioButtonHTeilungAE.Name = "RadioButtonHTeilungAE"
    Me.RadioButtonHTeilungAE.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonHTeilungAE.TabIndex = 2
    Me.RadioButtonHTeilungAE.TabStop = True
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonHTeilungAE, True)
    '
    'RadioButtonHTeilungA
    '
    Me.RadioButtonHTeilungA.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonHTeilungA.Image = CType(resources.GetObject("RadioButtonHTeilungA.Image"), System.Drawing.Image)
    Me.RadioButtonHTeilungA.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonHTeilungA.Location = New System.Drawing.Point(146, 4)
    Me.RadioButtonHTeilungA.Name = "RadioButtonHTeilungA"
    Me.RadioButtonHTeilungA.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonHTeilungA.TabIndex = 3
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonHTeilungA, True)
    '
    'RadioButtonHTeilungM
    '
    Me.RadioButtonHTeilungM.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonHTeilungM.Image = CType(resources.GetObject("RadioButtonHTeilungM.Image"), System.Drawing.Image)
    Me.RadioButtonHTeilungM.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonHTeilungM.Location = New System.Drawing.Point(172, 4)
    Me.RadioButtonHTeilungM.Name = "RadioButtonHTeilungM"
    Me.RadioButtonHTeilungM.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonHTeilungM.TabIndex = 4
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonHTeilungM, True)
    '
    'RadioButtonHTeilungE
    '
    Me.RadioButtonHTeilungE.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonHTeilungE.Image = CType(resources.GetObject("RadioButtonHTeilungE.Image"), System.Drawing.Image)
    Me.RadioButtonHTeilungE.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonHTeilungE.Location = New System.Drawing.Point(198, 4)
    Me.RadioButtonHTeilungE.Name = "RadioButtonHTeilungE"
    Me.RadioButtonHTeilungE.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonHTeilungE.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonHTeilungE, True)
    '
    'TextBoxTeilungRestH
    '
    Me.TextBoxTeilungRestH.Location = New System.Drawing.Point(228, 8)
    Me.TextBoxTeilungRestH.Name = "TextBoxTeilungRestH"
    Me.TextBoxTeilungRestH.Size = New System.Drawing.Size(48, 20)
    Me.TextBoxTeilungRestH.TabIndex = 6
    Me.TextBoxTeilungRestH.Text = "0,000"
    Me.TextBoxTeilungRestH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTeilungRestH, True)
    '
    'PanelTeilungV
    '
    Me.PanelTeilungV.Controls.Add(Me.LabelETeilungV)
    Me.PanelTeilungV.Controls.Add(Me.NumericUpDownETeilungV)
    Me.PanelTeilungV.Controls.Add(Me.TextBoxTeilungsGroesseV)
    Me.PanelTeilungV.Controls.Add(Me.RadioButtonVTeilungAE)
    Me.PanelTeilungV.Controls.Add(Me.RadioButtonVTeilungA)
    Me.PanelTeilungV.Controls.Add(Me.RadioButtonVTeilungM)
    Me.PanelTeilungV.Controls.Add(Me.RadioButtonVTeilungE)
    Me.PanelTeilungV.Controls.Add(Me.TextBoxTeilungRestV)
    Me.PanelTeilungV.Location = New System.Drawing.Point(4, 48)
    Me.PanelTeilungV.Name = "PanelTeilungV"
    Me.PanelTeilungV.Size = New System.Drawing.Size(276, 32)
    Me.PanelTeilungV.TabIndex = 7
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.PanelTeilungV, True)
    '
    'LabelETeilungV
    '
    Me.LabelETeilungV.Image = CType(resources.GetObject("LabelETeilungV.Image"), System.Drawing.Image)
    Me.LabelETeilungV.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.LabelETeilungV.Location = New System.Drawing.Point(8, 8)
    Me.LabelETeilungV.Name = "LabelETeilungV"
    Me.LabelETeilungV.Size = New System.Drawing.Size(18, 18)
    Me.LabelETeilungV.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.LabelETeilungV, True)
    '
    'NumericUpDownETeilungV
    '
    Me.NumericUpDownETeilungV.Location = New System.Drawing.Point(28, 8)
    Me.NumericUpDownETeilungV.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.NumericUpDownETeilungV.Name = "NumericUpDownETeilungV"
    Me.NumericUpDownETeilungV.Size = New System.Drawing.Size(40, 20)
    Me.NumericUpDownETeilungV.TabIndex = 7
    Me.NumericUpDownETeilungV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.NumericUpDownETeilungV.Value = New Decimal(New Integer() {2, 0, 0, 0})
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.NumericUpDownETeilungV, True)
    '
    'TextBoxTeilungsGroesseV
    '
    Me.TextBoxTeilungsGroesseV.Location = New System.Drawing.Point(70, 8)
    Me.TextBoxTeilungsGroesseV.Name = "TextBoxTeilungsGroesseV"
    Me.TextBoxTeilungsGroesseV.Size = New System.Drawing.Size(48, 20)
    Me.TextBoxTeilungsGroesseV.TabIndex = 8
    Me.TextBoxTeilungsGroesseV.Text = "1,000"
    Me.TextBoxTeilungsGroesseV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTeilungsGroesseV, True)
    '
    'RadioButtonVTeilungAE
    '
    Me.RadioButtonVTeilungAE.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonVTeilungAE.Checked = True
    Me.RadioButtonVTeilungAE.Image = CType(resources.GetObject("RadioButtonVTeilungAE.Image"), System.Drawing.Image)
    Me.RadioButtonVTeilungAE.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonVTeilungAE.Location = New System.Drawing.Point(120, 4)
    Me.RadioButtonVTeilungAE.Name = "RadioButtonVTeilungAE"
    Me.RadioButtonVTeilungAE.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonVTeilungAE.TabIndex = 9
    Me.RadioButtonVTeilungAE.TabStop = True
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonVTeilungAE, True)
    '
    'RadioButtonVTeilungA
    '
    Me.RadioButtonVTeilungA.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonVTeilungA.Image = CType(resources.GetObject("RadioButtonVTeilungA.Image"), System.Drawing.Image)
    Me.RadioButtonVTeilungA.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonVTeilungA.Location = New System.Drawing.Point(146, 4)
    Me.RadioButtonVTeilungA.Name = "RadioButtonVTeilungA"
    Me.RadioButtonVTeilungA.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonVTeilungA.TabIndex = 10
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonVTeilungA, True)
    '
    'RadioButtonVTeilungM
    '
    Me.RadioButtonVTeilungM.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonVTeilungM.Image = CType(resources.GetObject("RadioButtonVTeilungM.Image"), System.Drawing.Image)
    Me.RadioButtonVTeilungM.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonVTeilungM.Location = New System.Drawing.Point(172, 4)
    Me.RadioButtonVTeilungM.Name = "RadioButtonVTeilungM"
    Me.RadioButtonVTeilungM.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonVTeilungM.TabIndex = 11
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonVTeilungM, True)
    '
    'RadioButtonVTeilungE
    '
    Me.RadioButtonVTeilungE.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonVTeilungE.Image = CType(resources.GetObject("RadioButtonVTeilungE.Image"), System.Drawing.Image)
    Me.RadioButtonVTeilungE.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonVTeilungE.Location = New System.Drawing.Point(198, 4)
    Me.RadioButtonVTeilungE.Name = "RadioButtonVTeilungE"
    Me.RadioButtonVTeilungE.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonVTeilungE.TabIndex = 12
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonVTeilungE, True)
    '
    'TextBoxTeilungRestV
    '
    Me.TextBoxTeilungRestV.Location = New System.Drawing.Point(226, 8)
    Me.TextBoxTeilungRestV.Name = "TextBoxTeilungRestV"
    Me.TextBoxTeilungRestV.Size = New System.Drawing.Size(48, 20)
    Me.TextBoxTeilungRestV.TabIndex = 13
    Me.TextBoxTeilungRestV.Text = "0,000"
    Me.TextBoxTeilungRestV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TextBoxTeilungRestV, True)
    '
    'GroupBoxEVerbindung
    '
    Me.GroupBoxEVerbindung.Controls.Add(Me.RadioButtonEVerbH1)
    Me.GroupBoxEVerbindung.Controls.Add(Me.RadioButtonEVerbH2)
    Me.GroupBoxEVerbindung.Controls.Add(Me.RadioButtonEVerbV1)
    Me.GroupBoxEVerbindung.Controls.Add(Me.RadioButtonEVerbV2)
    Me.GroupBoxEVerbindung.Location = New System.Drawing.Point(764, 4)
    Me.GroupBoxEVerbindung.Name = "GroupBoxEVerbindung"
    Me.GroupBoxEVerbindung.Size = New System.Drawing.Size(64, 84)
    Me.GroupBoxEVerbindung.TabIndex = 6
    Me.GroupBoxEVerbindung.TabStop = False
    Me.GroupBoxEVerbindung.Text = "Verbund"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxEVerbindung, True)
    '
    'RadioButtonEVerbH1
    '
    Me.RadioButtonEVerbH1.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonEVerbH1.Image = CType(resources.GetObject("RadioButtonEVerbH1.Image"), System.Drawing.Image)
    Me.RadioButtonEVerbH1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonEVerbH1.Location = New System.Drawing.Point(8, 20)
    Me.RadioButtonEVerbH1.Name = "RadioButtonEVerbH1"
    Me.RadioButtonEVerbH1.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonEVerbH1.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEVerbH1, True)
    '
    'RadioButtonEVerbH2
    '
    Me.RadioButtonEVerbH2.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonEVerbH2.Image = CType(resources.GetObject("RadioButtonEVerbH2.Image"), System.Drawing.Image)
    Me.RadioButtonEVerbH2.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonEVerbH2.Location = New System.Drawing.Point(34, 20)
    Me.RadioButtonEVerbH2.Name = "RadioButtonEVerbH2"
    Me.RadioButtonEVerbH2.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonEVerbH2.TabIndex = 1
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEVerbH2, True)
    '
    'RadioButtonEVerbV1
    '
    Me.RadioButtonEVerbV1.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonEVerbV1.Image = CType(resources.GetObject("RadioButtonEVerbV1.Image"), System.Drawing.Image)
    Me.RadioButtonEVerbV1.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonEVerbV1.Location = New System.Drawing.Point(8, 52)
    Me.RadioButtonEVerbV1.Name = "RadioButtonEVerbV1"
    Me.RadioButtonEVerbV1.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonEVerbV1.TabIndex = 2
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEVerbV1, True)
    '
    'RadioButtonEVerbV2
    '
    Me.RadioButtonEVerbV2.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonEVerbV2.Image = CType(resources.GetObject("RadioButtonEVerbV2.Image"), System.Drawing.Image)
    Me.RadioButtonEVerbV2.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonEVerbV2.Location = New System.Drawing.Point(34, 52)
    Me.RadioButtonEVerbV2.Name = "RadioButtonEVerbV2"
    Me.RadioButtonEVerbV2.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonEVerbV2.TabIndex = 3
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonEVerbV2, True)
    '
    'GroupBoxElTyp
    '
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypGL)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypFR)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypFL)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypTR)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypFK)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypTL)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypT2)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypX)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypFS)
    Me.GroupBoxElTyp.Controls.Add(Me.RadioButtonETypPA)
    Me.GroupBoxElTyp.Location = New System.Drawing.Point(552, 4)
    Me.GroupBoxElTyp.Name = "GroupBoxElTyp"
    Me.GroupBoxElTyp.Size = New System.Drawing.Size(140, 84)
    Me.GroupBoxElTyp.TabIndex = 4
    Me.GroupBoxElTyp.TabStop = False
    Me.GroupBoxElTyp.Text = "Feld"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxElTyp, True)
    '
    'RadioButtonETypGL
    '
    Me.RadioButtonETypGL.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypGL.Checked = True
    Me.RadioButtonETypGL.Image = CType(resources.GetObject("RadioButtonETypGL.Image"), System.Drawing.Image)
    Me.RadioButtonETypGL.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypGL.Location = New System.Drawing.Point(6, 20)
    Me.RadioButtonETypGL.Name = "RadioButtonETypGL"
    Me.RadioButtonETypGL.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypGL.TabIndex = 0
    Me.RadioButtonETypGL.TabStop = True
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypGL, True)
    '
    'RadioButtonETypFR
    '
    Me.RadioButtonETypFR.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypFR.Image = CType(resources.GetObject("RadioButtonETypFR.Image"), System.Drawing.Image)
    Me.RadioButtonETypFR.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypFR.Location = New System.Drawing.Point(32, 20)
    Me.RadioButtonETypFR.Name = "RadioButtonETypFR"
    Me.RadioButtonETypFR.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypFR.TabIndex = 1
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypFR, True)
    '
    'RadioButtonETypFL
    '
    Me.RadioButtonETypFL.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypFL.Image = CType(resources.GetObject("RadioButtonETypFL.Image"), System.Drawing.Image)
    Me.RadioButtonETypFL.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypFL.Location = New System.Drawing.Point(58, 20)
    Me.RadioButtonETypFL.Name = "RadioButtonETypFL"
    Me.RadioButtonETypFL.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypFL.TabIndex = 2
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypFL, True)
    '
    'RadioButtonETypTR
    '
    Me.RadioButtonETypTR.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypTR.Image = CType(resources.GetObject("RadioButtonETypTR.Image"), System.Drawing.Image)
    Me.RadioButtonETypTR.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypTR.Location = New System.Drawing.Point(58, 52)
    Me.RadioButtonETypTR.Name = "RadioButtonETypTR"
    Me.RadioButtonETypTR.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypTR.TabIndex = 7
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypTR, True)
    '
    'RadioButtonETypFK
    '
    Me.RadioButtonETypFK.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypFK.Image = CType(resources.GetObject("RadioButtonETypFK.Image"), System.Drawing.Image)
    Me.RadioButtonETypFK.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypFK.Location = New System.Drawing.Point(84, 20)
    Me.RadioButtonETypFK.Name = "RadioButtonETypFK"
    Me.RadioButtonETypFK.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypFK.TabIndex = 3
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypFK, True)
    '
    'RadioButtonETypTL
    '
    Me.RadioButtonETypTL.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypTL.Image = CType(resources.GetObject("RadioButtonETypTL.Image"), System.Drawing.Image)
    Me.RadioButtonETypTL.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypTL.Location = New System.Drawing.Point(84, 52)
    Me.RadioButtonETypTL.Name = "RadioButtonETypTL"
    Me.RadioButtonETypTL.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypTL.TabIndex = 8
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypTL, True)
    '
    'RadioButtonETypT2
    '
    Me.RadioButtonETypT2.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypT2.Image = CType(resources.GetObject("RadioButtonETypT2.Image"), System.Drawing.Image)
    Me.RadioButtonETypT2.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypT2.Location = New System.Drawing.Point(110, 52)
    Me.RadioButtonETypT2.Name = "RadioButtonETypT2"
    Me.RadioButtonETypT2.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypT2.TabIndex = 9
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypT2, True)
    '
    'RadioButtonETypX
    '
    Me.RadioButtonETypX.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypX.Image = CType(resources.GetObject("RadioButtonETypX.Image"), System.Drawing.Image)
    Me.RadioButtonETypX.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypX.Location = New System.Drawing.Point(6, 52)
    Me.RadioButtonETypX.Name = "RadioButtonETypX"
    Me.RadioButtonETypX.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypX.TabIndex = 5
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypX, True)
    '
    'RadioButtonETypFS
    '
    Me.RadioButtonETypFS.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypFS.Image = CType(resources.GetObject("RadioButtonETypFS.Image"), System.Drawing.Image)
    Me.RadioButtonETypFS.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypFS.Location = New System.Drawing.Point(110, 20)
    Me.RadioButtonETypFS.Name = "RadioButtonETypFS"
    Me.RadioButtonETypFS.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypFS.TabIndex = 4
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypFS, True)
    '
    'RadioButtonETypPA
    '
    Me.RadioButtonETypPA.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonETypPA.Image = CType(resources.GetObject("RadioButtonETypPA.Image"), System.Drawing.Image)
    Me.RadioButtonETypPA.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonETypPA.Location = New System.Drawing.Point(32, 52)
    Me.RadioButtonETypPA.Name = "RadioButtonETypPA"
    Me.RadioButtonETypPA.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonETypPA.TabIndex = 6
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonETypPA, True)
    '
    'GroupBoxFTyp
    '
    Me.GroupBoxFTyp.Controls.Add(Me.RadioButtonFTypV)
    Me.GroupBoxFTyp.Controls.Add(Me.RadioButtonFTypx)
    Me.GroupBoxFTyp.Controls.Add(Me.RadioButtonFTypVopt)
    Me.GroupBoxFTyp.Controls.Add(Me.RadioButtonFTypH)
    Me.GroupBoxFTyp.Controls.Add(Me.RadioButtonFTypHopt)
    Me.GroupBoxFTyp.Controls.Add(Me.RadioButtonFTypVH)
    Me.GroupBoxFTyp.Location = New System.Drawing.Point(832, 4)
    Me.GroupBoxFTyp.Name = "GroupBoxFTyp"
    Me.GroupBoxFTyp.Size = New System.Drawing.Size(92, 84)
    Me.GroupBoxFTyp.TabIndex = 7
    Me.GroupBoxFTyp.TabStop = False
    Me.GroupBoxFTyp.Text = "Typ"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.GroupBoxFTyp, True)
    '
    'RadioButtonFTypV
    '
    Me.RadioButtonFTypV.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonFTypV.Checked = True
    Me.RadioButtonFTypV.Image = CType(resources.GetObject("RadioButtonFTypV.Image"), System.Drawing.Image)
    Me.RadioButtonFTypV.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonFTypV.Location = New System.Drawing.Point(36, 20)
    Me.RadioButtonFTypV.Name = "RadioButtonFTypV"
    Me.RadioButtonFTypV.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonFTypV.TabIndex = 1
    Me.RadioButtonFTypV.TabStop = True
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFTypV, True)
    '
    'RadioButtonFTypx
    '
    Me.RadioButtonFTypx.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonFTypx.Image = CType(resources.GetObject("RadioButtonFTypx.Image"), System.Drawing.Image)
    Me.RadioButtonFTypx.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonFTypx.Location = New System.Drawing.Point(6, 20)
    Me.RadioButtonFTypx.Name = "RadioButtonFTypx"
    Me.RadioButtonFTypx.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonFTypx.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFTypx, True)
    '
    'RadioButtonFTypVopt
    '
    Me.RadioButtonFTypVopt.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonFTypVopt.Image = CType(resources.GetObject("RadioButtonFTypVopt.Image"), System.Drawing.Image)
    Me.RadioButtonFTypVopt.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonFTypVopt.Location = New System.Drawing.Point(62, 20)
    Me.RadioButtonFTypVopt.Name = "RadioButtonFTypVopt"
    Me.RadioButtonFTypVopt.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonFTypVopt.TabIndex = 2
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFTypVopt, True)
    '
    'RadioButtonFTypH
    '
    Me.RadioButtonFTypH.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonFTypH.Image = CType(resources.GetObject("RadioButtonFTypH.Image"), System.Drawing.Image)
    Me.RadioButtonFTypH.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonFTypH.Location = New System.Drawing.Point(36, 52)
    Me.RadioButtonFTypH.Name = "RadioButtonFTypH"
    Me.RadioButtonFTypH.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonFTypH.TabIndex = 4
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFTypH, True)
    '
    'RadioButtonFTypHopt
    '
    Me.RadioButtonFTypHopt.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonFTypHopt.Image = CType(resources.GetObject("RadioButtonFTypHopt.Image"), System.Drawing.Image)
    Me.RadioButtonFTypHopt.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonFTypHopt.Location = New System.Drawing.Point(62, 52)
    Me.RadioButtonFTypHopt.Name = "RadioButtonFTypHopt"
    Me.RadioButtonFTypHopt.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonFTypHopt.TabIndex = 5
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFTypHopt, True)
    '
    'RadioButtonFTypVH
    '
    Me.RadioButtonFTypVH.Appearance = System.Windows.Forms.Appearance.Button
    Me.RadioButtonFTypVH.Image = CType(resources.GetObject("RadioButtonFTypVH.Image"), System.Drawing.Image)
    Me.RadioButtonFTypVH.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.RadioButtonFTypVH.Location = New System.Drawing.Point(6, 52)
    Me.RadioButtonFTypVH.Name = "RadioButtonFTypVH"
    Me.RadioButtonFTypVH.Size = New System.Drawing.Size(26, 26)
    Me.RadioButtonFTypVH.TabIndex = 3
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.RadioButtonFTypVH, True)
    '
    'SaveFileDialogPicture
    '
    Me.SaveFileDialogPicture.DefaultExt = "png"
    Me.SaveFileDialogPicture.Filter = "Bitmap files|*.bmp|PNG files|*.png"
    '
    'OpenFileDialogXML
    '
    Me.OpenFileDialogXML.DefaultExt = "fas"
    Me.OpenFileDialogXML.Filter = "Fassaden-Dateien (*.fas)|*.fas"
    '
    'ButtonAbbrechen
    '
    Me.ButtonAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ButtonAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.ButtonAbbrechen.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.ButtonAbbrechen.Location = New System.Drawing.Point(876, 692)
    Me.ButtonAbbrechen.Name = "ButtonAbbrechen"
    Me.ButtonAbbrechen.Size = New System.Drawing.Size(72, 26)
    Me.ButtonAbbrechen.TabIndex = 4
    Me.ButtonAbbrechen.TabStop = False
    Me.ButtonAbbrechen.Text = "Abbrechen"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.ButtonAbbrechen, True)
    '
    'RichTextBox1
    '
    Me.RichTextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RichTextBox1.Location = New System.Drawing.Point(714, 120)
    Me.RichTextBox1.Name = "RichTextBox1"
    Me.RichTextBox1.Size = New System.Drawing.Size(216, 212)
    Me.RichTextBox1.TabIndex = 10
    Me.RichTextBox1.Text = ""
    '
    'TabControl1
    '
    Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TabControl1.Controls.Add(Me.TabPageGeometrie)
    Me.TabControl1.Controls.Add(Me.TabPageElemente)
    Me.TabControl1.ItemSize = New System.Drawing.Size(60, 18)
    Me.TabControl1.Location = New System.Drawing.Point(8, 0)
    Me.TabControl1.Name = "TabControl1"
    Me.TabControl1.SelectedIndex = 0
    Me.TabControl1.Size = New System.Drawing.Size(942, 688)
    Me.TabControl1.TabIndex = 0
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TabControl1, True)
    '
    'TabPageGeometrie
    '
    Me.TabPageGeometrie.Controls.Add(Me.PanelSeite)
    Me.TabPageGeometrie.Controls.Add(Me.PictureBox1)
    Me.TabPageGeometrie.Controls.Add(Me.PanelElement)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonOpen)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonSave)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonEinlesenausCAD)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonFGroessePick)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonFGroesseUebernehmen)
    Me.TabPageGeometrie.Controls.Add(Me.LabelProgress)
    Me.TabPageGeometrie.Controls.Add(Me.ProgressBar1)
    Me.TabPageGeometrie.Controls.Add(Me.LBFiles)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonCreate)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonResetFassade)
    Me.TabPageGeometrie.Controls.Add(Me.LabelLageInfoOK)
    Me.TabPageGeometrie.Controls.Add(Me.LabelLageInfo)
    Me.TabPageGeometrie.Controls.Add(Me.ButtonRekonstrAusAttr)
    Me.TabPageGeometrie.DockPadding.All = 4
    Me.TabPageGeometrie.Location = New System.Drawing.Point(4, 22)
    Me.TabPageGeometrie.Name = "TabPageGeometrie"
    Me.TabPageGeometrie.Size = New System.Drawing.Size(934, 662)
    Me.TabPageGeometrie.TabIndex = 0
    Me.TabPageGeometrie.Text = "Geometrie"
    Me.VisualStyleProvider1.SetVisualStyleSupport(Me.TabPageGeometrie, True)
    '
    'ButtonOpen
    '
    Me.ButtonOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.ButtonOpen.Image = CType(resources.GetObject("ButtonOpen.Image"), System.Drawing.Image)
    Me.ButtonOpen.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.ButtonOpen.Location = New System.Drawing.Point(30, 632)
    Me.ButtonOpen.Name = "ButtonOpen"
  End Sub

End Class
