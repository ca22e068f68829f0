' Looks up a macro's insert point by scanning the model section's basis macros for a style name
' that begins with the given text, then copying that style's coordinates into a Punkt3D.
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing
Imports Microsoft.Win32
Imports Microsoft.VisualBasic

Imports NALLCOMSERVERLib

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    'public function for getting the insert point of a macro

    Function holeInsertPoint(ByVal MacroName) As Punkt3D
        Dim j As Integer
        Dim p As Punkt3D

        ' The loop never exits early, so when several styles match, the last matching entry in the
        ' array decides the result.
        For j = 0 To NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACRO.Length - 1
            ' This is a prefix match, so passing "Tuer" also matches a style named "Tuer2".
            If ((NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACRO(j).NOI_BASIS_MACRO_STYLE.name.StartsWith(MacroName))) Then
                p.x = NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACRO(j).NOI_BASIS_MACRO_STYLE.NOI_INSERT_POINT.x
                p.y = NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACRO(j).NOI_BASIS_MACRO_STYLE.NOI_INSERT_POINT.y
                p.z = NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACRO(j).NOI_BASIS_MACRO_STYLE.NOI_INSERT_POINT.z
            End If
        Next j

        ' If no style matches, p is returned as declared, without any value from the loop.
        Return p
    End Function

End Class
