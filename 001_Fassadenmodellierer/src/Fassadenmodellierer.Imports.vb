Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports vb = Microsoft.VisualBasic
Imports System.Math


Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form
    '----------------------------------------------------------------------------------------------------

End Class
