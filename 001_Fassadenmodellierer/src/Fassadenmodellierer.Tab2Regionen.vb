Imports NALLCOMSERVERLib

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region "Tab 2 Elemente Fassade"
#Region "Number Restriction"
    'Zahlenbegrenzung
#Region "Horizontal"
#End Region
#Region "Vertikal"
#End Region
#Region "end pieces"
#End Region
#Region "Sill element"
#End Region
#Region "Band element"
#End Region
#End Region
#Region "calculations"
#End Region
#End Region
End Class
