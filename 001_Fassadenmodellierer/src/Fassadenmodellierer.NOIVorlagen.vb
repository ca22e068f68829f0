' Part of the form class that moves placement transformation matrices between a nested placement
' object and a plain 4x4 Double array, picks template placements out of a loaded document by
' style-name prefix, and handles a few list, drag and button events. holeNOIMatrix and
' schreibeNOIMatrix are a matched pair: a caller can read the matrix, change it as an ordinary
' array and write it back with the same row and column layout. kopiereVorlagen fills the form's
' Vorlage fields and switches on the checkboxes and radio buttons for each template it finds, so
' the controls show which templates the document offered. Option Strict Off is what lets
' schreibeNOIMatrix index an untyped System.Array with two subscripts and assign its elements to
' the matrix fields through late binding.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports Skybound.VisualStyles
Partial Public Class Fassadenmodellierer
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Copies the sixteen entries of the placement style's matrix into a new 4x4 Double array,
    ''' mapping field mRC to element (R-1, C-1), so m11 lands at (0,0), m24 at (1,3) and m43 at
    ''' (3,2). The array is newly created here, so changing it does not touch the placement until it
    ''' is passed to schreibeNOIMatrix. The placement, its style and its matrix object must all be
    ''' set, since every line dereferences them.
    ''' </summary>
    Public Function holeNOIMatrix(ByVal Mplcmnt As NOI_BASIS_MACROPLACEMENT) As System.Array
        ' Upper bounds of 3 give four elements per dimension, indices 0 to 3.
        Dim tmpMatrix(3, 3) As Double
        tmpMatrix(0, 0) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11
        tmpMatrix(0, 1) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12
        tmpMatrix(0, 2) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13
        tmpMatrix(0, 3) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14
        tmpMatrix(1, 0) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21
        tmpMatrix(1, 1) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22
        tmpMatrix(1, 2) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23
        tmpMatrix(1, 3) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24
        tmpMatrix(2, 0) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31
        tmpMatrix(2, 1) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32
        tmpMatrix(2, 2) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33
        tmpMatrix(2, 3) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34
        tmpMatrix(3, 0) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41
        tmpMatrix(3, 1) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42
        tmpMatrix(3, 2) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43
        tmpMatrix(3, 3) = Mplcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44
        ' Returned typed as System.Array; with Option Strict Off callers can still index it as
        ' (row, column), as schreibeNOIMatrix does.
        holeNOIMatrix = tmpMatrix
    End Function
    ''' <summary>
    ''' Inverse of holeNOIMatrix: element (R-1, C-1) of the array goes to field mRC, e.g.
    ''' tmpMatrix3(2, 0) goes to m31. The array must be two-dimensional with at least indices 0 to 3
    ''' in each dimension, or the late-bound indexing fails at run time; any extra elements are
    ''' ignored. Elements are read late-bound and converted implicitly on assignment, which Option
    ''' Strict Off permits without an explicit cast.
    ''' </summary>
    Public Sub schreibeNOIMatrix(ByRef MPlcmnt As NOI_BASIS_MACROPLACEMENT, ByVal tmpMatrix3 As System.Array)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = tmpMatrix3(0, 0)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = tmpMatrix3(0, 1)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = tmpMatrix3(0, 2)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = tmpMatrix3(0, 3)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = tmpMatrix3(1, 0)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = tmpMatrix3(1, 1)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = tmpMatrix3(1, 2)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = tmpMatrix3(1, 3)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = tmpMatrix3(2, 0)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = tmpMatrix3(2, 1)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = tmpMatrix3(2, 2)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = tmpMatrix3(2, 3)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = tmpMatrix3(3, 0)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = tmpMatrix3(3, 1)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = tmpMatrix3(3, 2)
        MPlcmnt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = tmpMatrix3(3, 3)
    End Sub
    ''' <summary>
    ''' Walks the direct children of the first top-level placement in the model section and, by how
    ''' each child's style name begins, stores template placements in the form's Vorlage fields. For
    ''' each hit it enables and checks the matching checkbox; top-level E templates also enable
    ''' their type radio button. Only children matching the H_PR or V_PR prefix are searched one
    ''' level deeper for their own sub-templates. Controls are only ever switched on here, never
    ''' off, so a second call keeps whatever the first one enabled.
    ''' </summary>
    Public Sub kopiereVorlagen(ByVal tmpNOI As NOI_DOCUMENT)
        ' Pi walks the top-level children; Pj and Pk walk the children of an H_PR or V_PR match
        ' respectively.
        Dim Pi, Pj, Pk As Integer
        ' Requires NOI_BASIS_MACROPLACEMENT(0) and its owned-object array to exist; an empty array
        ' means no template is found and no control changes.
        For Pi = 0 To tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.Length - 1
            ' The checks are separate Ifs, not ElseIf, so a child whose name starts with several
            ' of the prefixes is stored in every matching field. When several children match the
            ' same prefix, the last one in array order wins, because each match overwrites the
            ' field. StartsWith(String) compares case-sensitively and culture-sensitively.
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_GL)) Then
                Me.VorlageFeld = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxEGL.Enabled = True
                Me.CheckBoxEGL.Checked = True
                ' The radio button is only enabled, not selected, so choosing the element type is
                ' left to the user.
                Me.RadioButtonETypGL.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_PA)) Then
                Me.VorlageEPA = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxEPA.Enabled = True
                Me.CheckBoxEPA.Checked = True
                Me.RadioButtonETypPA.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlH_PR)) Then
                Me.VorlageHElement = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxHPR.Enabled = True
                Me.CheckBoxHPR.Checked = True
                ' Second level for the H_PR template: only this child's own children are checked,
                ' so a DS, FU, ZA or FB placement elsewhere in the document is not picked up.
                For Pj = 0 To tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.Length - 1
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlH_DS)) Then
                        Me.VorlageHDS = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj)
                        Me.CheckBoxHDS.Enabled = True
                        Me.CheckBoxHDS.Checked = True
                    End If
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlH_FU)) Then
                        Me.VorlageHFU = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj)
                        Me.CheckBoxHFU.Enabled = True
                        Me.CheckBoxHFU.Checked = True
                    End If
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlH_ZA)) Then
                        Me.VorlageHZA = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj)
                        Me.CheckBoxHZA.Enabled = True
                        Me.CheckBoxHZA.Checked = True
                    End If
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlH_FB)) Then
                        Me.VorlageHFB = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pj)
                        Me.CheckBoxHFB.Enabled = True
                        Me.CheckBoxHFB.Checked = True
                    End If
                Next
            End If
            ' Same two-level search for the V_PR template, with ZL and ZR in place of ZA and FB; a
            ' child matching both the H_PR and V_PR prefixes runs both inner searches.
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlV_PR)) Then
                Me.VorlageVElement = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxVPR.Enabled = True
                Me.CheckBoxVPR.Checked = True
                For Pk = 0 To tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.Length - 1
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlV_DS)) Then
                        Me.VorlageVDS = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk)
                        Me.CheckBoxVDS.Enabled = True
                        Me.CheckBoxVDS.Checked = True
                    End If
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlV_FU)) Then
                        Me.VorlageVFU = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk)
                        Me.CheckBoxVFU.Enabled = True
                        Me.CheckBoxVFU.Checked = True
                    End If
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlV_ZL)) Then
                        Me.VorlageVZL = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk)
                        Me.CheckBoxVZL.Enabled = True
                        Me.CheckBoxVZL.Checked = True
                    End If
                    If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlV_ZR)) Then
                        Me.VorlageVZR = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pk)
                        Me.CheckBoxVZR.Enabled = True
                        Me.CheckBoxVZR.Checked = True
                    End If
                Next
            End If
            ' The remaining E templates follow the single-level pattern of E_GL and E_PA: field,
            ' checkbox, and type radio button.
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_FL)) Then
                Me.VorlageEFL = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxEFL.Enabled = True
                Me.CheckBoxEFL.Checked = True
                Me.RadioButtonETypFL.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_FR)) Then
                Me.VorlageEFR = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxEFR.Enabled = True
                Me.CheckBoxEFR.Checked = True
                Me.RadioButtonETypFR.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_FK)) Then
                Me.VorlageEFK = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxEFK.Enabled = True
                Me.CheckBoxEFK.Checked = True
                Me.RadioButtonETypFK.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_FS)) Then
                Me.VorlageEFS = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxEFS.Enabled = True
                Me.CheckBoxEFS.Checked = True
                Me.RadioButtonETypFS.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_TL)) Then
                Me.VorlageETL = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxETL.Enabled = True
                Me.CheckBoxETL.Checked = True
                Me.RadioButtonETypTL.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_TR)) Then
                Me.VorlageETR = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxETR.Enabled = True
                Me.CheckBoxETR.Checked = True
                Me.RadioButtonETypTR.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_T2)) Then
                Me.VorlageET2 = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxET2.Enabled = True
                Me.CheckBoxET2.Checked = True
                Me.RadioButtonETypT2.Enabled = True
            End If
            If (tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi).NOI_BASIS_MACROPLACEMENT_STYLE.name.StartsWith(strVorlE_X)) Then
                Me.VorlageEX = tmpNOI.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Pi)
                Me.CheckBoxEX.Enabled = True
                Me.CheckBoxEX.Checked = True
                Me.RadioButtonETypX.Enabled = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only closes the form; nothing is written by this handler itself. It has no Handles clause,
    ''' so it runs only when attached to an event with AddHandler or similar.
    ''' </summary>
    Public Sub ButtonSchreibeElementeinCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Starts a drag of the list entry under the pointer while the mouse moves with the left button
    ''' held.
    ''' </summary>
    Private Sub LBFiles_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBFiles.MouseMove
        ' IndexFromPoint returns ListBox.NoMatches (-1) when the pointer is not over an item,
        ' which the next check filters out.
        Dim index As Integer = Me.LBFiles.IndexFromPoint(e.X, e.Y)

        If index >= 0 Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' The item's text is taken as-is as the file path to offer.
                Dim strDragFile As String = Me.LBFiles.Items.Item(index).ToString

                ' The same string is offered in two formats: plain text, and FileDrop, which by
                ' convention holds a string array of paths, hence the one-element array below.
                Dim data As System.Windows.Forms.DataObject = New System.Windows.Forms.DataObject("Text", strDragFile)
                Dim fileData(0) As String
                fileData(0) = strDragFile
                data.SetData("FileDrop", fileData)

                ' DoDragDrop does not return until the drop finishes or is cancelled; the target
                ' picks one of the three permitted effects.
                Me.LBFiles.DoDragDrop(data, System.Windows.Forms.DragDropEffects.Copy Or System.Windows.Forms.DragDropEffects.Move Or System.Windows.Forms.DragDropEffects.Link)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every drag entering the form is accepted as a copy, whatever data it carries; no format is
    ''' checked here.
    ''' </summary>
    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        e.Effect = System.Windows.Forms.DragDropEffects.Copy
    End Sub

    Private Sub LBFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBFiles.SelectedIndexChanged

    End Sub

    Private Sub ButtonCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCreate.Click
        createFassade(False)
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' Nothing is saved when the dialog is cancelled or closed; only OK leads to
        ' speichereFassade.
        If SaveFileDialogXML.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' MyStream holds the chosen file path as a String, not an open stream.
            Dim MyStream As String = SaveFileDialogXML.FileName
            speichereFassade(MyStream)
            ' Focus returns whether the button actually received focus, and that Boolean is what
            ' gets stored in fokus.
            fokus = ButtonOK.Focus
        End If
    End Sub

End Class
