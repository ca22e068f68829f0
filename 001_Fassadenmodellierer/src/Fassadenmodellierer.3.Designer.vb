Partial Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBoxHPRmax As System.Windows.Forms.TextBox
    Friend WithEvents Labelklammer As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxVPRmin As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVPRmax As System.Windows.Forms.TextBox
    Friend WithEvents Labelklammer1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFmin As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEGLmin As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEGLmax As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxEGLVerh As System.Windows.Forms.TextBox
    Friend WithEvents LabelVerh As System.Windows.Forms.Label
    Friend WithEvents TextBoxTmaxx As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFmaxx As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTmaxy As System.Windows.Forms.TextBox
    Friend WithEvents Labelxy1 As System.Windows.Forms.Label
    Friend WithEvents Labelxy2 As System.Windows.Forms.Label
    Friend WithEvents Labelxy3 As System.Windows.Forms.Label
    Friend WithEvents Labelx1 As System.Windows.Forms.Label
    Friend WithEvents Labely1 As System.Windows.Forms.Label
    Friend WithEvents Labelx2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxFmaxy As System.Windows.Forms.TextBox
    Friend WithEvents Labely2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTminx As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTminy As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxOffsetx As System.Windows.Forms.TextBox
    Friend WithEvents LabelOffsetx As System.Windows.Forms.Label
    Friend WithEvents LabelOffsety As System.Windows.Forms.Label
    Friend WithEvents TextBoxOffsety As System.Windows.Forms.TextBox
    Friend WithEvents LabelPunkteing As System.Windows.Forms.Label
    Friend WithEvents LabelAbmessung As System.Windows.Forms.Label
    Friend WithEvents ButtonInternetShop As System.Windows.Forms.Button
    Friend WithEvents RadioButtonFassade As System.Windows.Forms.RadioButton
    Friend WithEvents VisualStyleProvider1 As Skybound.VisualStyles.VisualStyleProvider
    Friend WithEvents VisualStyleLinkLabel1 As Skybound.VisualStyles.VisualStyleLinkLabel
    Friend WithEvents CheckBoxFeldNr As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDrwHVNr As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonTextAnzeige As System.Windows.Forms.Button
    Friend WithEvents LabelStatistik As System.Windows.Forms.Label
    Friend WithEvents LabelFasElemente As System.Windows.Forms.Label
    Friend WithEvents ButtonCreate As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents LabelDatenbank As System.Windows.Forms.Label
    Friend WithEvents ButtonResetFassade As System.Windows.Forms.Button
    Friend WithEvents ButtonResetConfig As System.Windows.Forms.Button

End Class
