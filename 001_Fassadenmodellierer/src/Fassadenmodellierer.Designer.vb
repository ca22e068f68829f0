Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioButtonEVerbV2 As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPageGeometrie As System.Windows.Forms.TabPage
    Friend WithEvents TabPageElemente As System.Windows.Forms.TabPage
    Friend WithEvents ButtonOpen As System.Windows.Forms.Button
    Friend WithEvents CheckBoxHPR As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHFU As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxHDS As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxVPR As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxVDS As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonRueckgaengig As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonreadNOIXML As System.Windows.Forms.Button
    Friend WithEvents ButtonEinlesenausCAD As System.Windows.Forms.Button
    Friend WithEvents TextBoxVorlage As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAusgabe As System.Windows.Forms.TextBox
    Friend WithEvents LBFiles As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBoxTeilungsGroesseH As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTeilungsGroesseV As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonHTeilungA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonHTeilungE As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonHTeilungM As System.Windows.Forms.RadioButton
    Friend WithEvents GroupEGroesse As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxElTyp As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxTeilungRestH As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonVTeilungAE As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonNeuzeichnen As System.Windows.Forms.Button
    Friend WithEvents TextBoxTeilungRestV As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonVTeilungA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonVTeilungM As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonVTeilungE As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonScV As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonkV As System.Windows.Forms.RadioButton
    Friend WithEvents NumericUpDownEPositionH As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownEPositionV As System.Windows.Forms.NumericUpDown
    Friend WithEvents PanelPositionH As System.Windows.Forms.Panel
    Friend WithEvents PanelPositionV As System.Windows.Forms.Panel
    Friend WithEvents PanelTeilungH As System.Windows.Forms.Panel
    Friend WithEvents PanelTeilungV As System.Windows.Forms.Panel
    Friend WithEvents PanelFixV As System.Windows.Forms.Panel
    Friend WithEvents PanelFixH As System.Windows.Forms.Panel
End Class
