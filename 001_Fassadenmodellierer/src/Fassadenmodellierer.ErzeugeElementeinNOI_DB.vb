' Turns the facade data in FassadeDB into placed objects inside an NOI document. First the
' template root at index 0 is checked, repositioned from the first field and given the text of
' temp.fas as string pieces. Then one owned object is appended for each field, vertical profile
' and horizontal profile whose group checkbox is ticked, and profiles get child objects in a fixed
' slot order. Each object copies identifiers and styles from a template and gets a matrix built
' from an insert-point shift, scaling, translation and, optionally, GlobalMatrix. ProgressBar1
' advances as each top-level object is finished.
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills NOI_DB in place. The document must already have a first macro placement in its model
    ''' section, and that placement must own a free-attribute set with a string vector entry,
    ''' because every step below indexes element 0 of those arrays directly. The Vorlage templates,
    ''' FassadeDB and the form's checkboxes are read as they are at call time, so they must be set
    ''' up before this runs.
    ''' </summary>
    Sub erzeugeElementeinNOI_DB(ByRef NOI_DB As NOI_DOCUMENT)
        Dim i As Integer
        Dim strFasString As NOI_STRING, fas As String
        Dim substringCount As Integer, substringLength As Integer
        Dim newCount As Integer
        ' pktE receives the insert point of the template currently being placed and is overwritten
        ' before each matrix is built.
        Dim pktE As Punkt3D
        Dim strVorl As String
        Dim f As Feld
        ' M holds the 4x4 matrix (indexes 0 to 3 in each dimension) for the object currently being
        ' placed. It is reset for each object, from the template's stored matrix for the root and
        ' from einheitsMatrix() for every owned object.
        Dim M(3, 3), M_GL(3, 3) As Double
        Dim pos_x, pos_y As Double
        Dim scale_x, scale_y, scale_z As Double
        Dim pos_z As Double
        Dim gesamt, gesamtMax As Integer
        Dim Objekt As NOI_BASIS_MACROPLACEMENT
        Dim stilName As String
        Dim elem As Element
        Dim x_GL As Integer
        ' Vo_VP_anz is recomputed before each profile loop from that direction's DS and FU
        ' checkboxes, and it decides which child slots are used.
        Dim Vo_VP_anz As Integer
        Dim GL As Richtung

        ' A single Richtung instance is reused for every edge test below. Each test overwrites
        ' both H and V before calling RandElementV or RandElementH, so no value carries over from
        ' one test to the next.
        GL = New Richtung
        Vo_VP_anz = 0
        ' pos_z stays 0 for every placement, so nothing is moved along the second matrix axis.
        ' scale_z is reset to 1.0 wherever sizes are reloaded.
        pos_z = 0.0
        scale_z = 1.0
        ' korrekturH and korrekturV are not declared in this method, so they keep their values
        ' after it ends, and they are updated even when the template check below returns early.
        ' They are the reciprocals of the first field's size: GroesseH 2.5 gives korrekturH 0.4.
        ' They are used only on the chkGlobalMatrix path, to express sizes and positions relative
        ' to that field.
        korrekturH = 1.0 / FassadeDB.f.GroesseH
        korrekturV = 1.0 / FassadeDB.f.GroesseV

        f = New Feld
        'erstes Feld nehmen
        f = FassadeDB.f

        ' Positions are multiplied by 1000, while sizes are used as they are. The same factor is
        ' applied to every element's first point further down, so all placements share one scale
        ' for translation.
        pos_x = f.Pkt(0).x * 1000
        pos_y = f.Pkt(0).y * 1000
        scale_x = f.GroesseH
        scale_y = f.GroesseV
        scale_z = 1.0

        Objekt = New NOI_BASIS_MACROPLACEMENT

        ' Objekt is taken from element 0, modified below and assigned back at the end of this
        ' block. The write-back keeps element 0 up to date whether or not the element type copies
        ' on assignment.
        Objekt = NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0)

        stilName = NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_MACROPLACEMENT_STYLE.name

        ' Only a document whose first placement uses the style named by strVorlF_GL is processed.
        ' Any other template shows strMsgBoxVorlageohneFGL and leaves NOI_DB unchanged.
        If stilName <> strVorlF_GL Then
            MsgBox(strMsgBoxVorlageohneFGL)
            Return
        End If

        ' The root keeps its existing matrix as the starting point and is then scaled by the first
        ' field's size and moved to its first point. No insert-point shift is applied here, unlike
        ' for every owned object below.
        M = holeNOIMatrix(Objekt)

        If chkGlobalMatrix = False Then
            ' Arguments are passed as (x, z, y). The facade's horizontal size goes to the first
            ' axis, the fixed value 1.0 to the second, and the vertical size to the third.
            ' Translations follow the same order with pos_z = 0, and every scale and position
            ' matrix in this method uses this swap. Only the insert-point shifts keep the x, y, z
            ' order.
            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
        End If

        If chkGlobalMatrix = True Then
            ' With the global matrix, size and position are first divided by the first field's
            ' size through the correction factors. Because f here is that same first field,
            ' scale_x and scale_y come out as 1.0 up to rounding (2.5 × 0.4). A first point at x =
            ' 3 becomes 3000 × 0.4 = 1200, and GlobalMatrix is multiplied in last.
            scale_x = scale_x * korrekturH
            scale_y = scale_y * korrekturV
            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
            pos_x = pos_x * korrekturH
            pos_y = pos_y * korrekturV
            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
            M = matrixMult(M, GlobalMatrix)
        End If

        ' M is handed to schreibeNOIMatrix together with Objekt only after all factors have been
        ' multiplied in. Every placement below follows the same order.
        schreibeNOIMatrix(Objekt, M)

        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0) = Objekt

        ' erster Teil des Feldes

        fas = importFileasString(TMPFolder & "temp.fas")

        ' The text read from temp.fas in TMPFolder is stored in the first string vector attribute
        ' of the root's free-attribute set, whose number is set to 611 first. The text is kept as
        ' a list of NOI_STRING pieces of at most newCount characters each.
        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_FREEATTRIBUTES_STYLE.NOI_FREEATTRIBUTES_SET.NOI_ATTRIBUTE_STRING_VEC_TYPE(0).nr = 611

        newCount = 1000
        substringCount = 0

        substringLength = fas.Length

        ' Counts the full 1000-character pieces that come before the last piece. The strict >
        ' makes an exact multiple end with a full last piece rather than an empty one: 2500
        ' characters give substringCount 2 (pieces 1000, 1000, 500), 2000 give 1 (1000, 1000), and
        ' an empty file gives 0 with one empty piece.
        While substringLength > newCount
            substringLength = substringLength - newCount
            substringCount = substringCount + 1
        End While

        substringLength = fas.Length

        ' ReDim Preserve sizes the list to substringCount + 1 entries, which is one entry per
        ' piece. It keeps existing entries up to that bound and drops any beyond it.
        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_FREEATTRIBUTES_STYLE.NOI_FREEATTRIBUTES_SET.NOI_ATTRIBUTE_STRING_VEC_TYPE(0).NOI_STRING_LIST.NOI_STRING(substringCount)

        ' The loop reuses substringCount as its counter. VB evaluates the upper bound once, so the
        ' loop covers the full pieces and leaves the counter equal to the original count, which is
        ' the index of the tail written after the loop. For 2500 characters it writes indexes 0
        ' and 1 and exits with substringCount = 2.
        For substringCount = 0 To substringCount - 1
            strFasString = New NOI_STRING
            strFasString.value = fas.Substring(substringCount * newCount, newCount)
            NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_FREEATTRIBUTES_STYLE.NOI_FREEATTRIBUTES_SET.NOI_ATTRIBUTE_STRING_VEC_TYPE(0).NOI_STRING_LIST.NOI_STRING.SetValue(strFasString, substringCount)
        Next
        ' The tail piece goes into index substringCount, the last slot of the list sized above.
        strFasString = New NOI_STRING
        ' Substring with only a start index takes everything that remains, between 0 and 1000
        ' characters, so no length check is needed for the last piece.
        strFasString.value = fas.Substring(substringCount * newCount)
        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_FREEATTRIBUTES_STYLE.NOI_FREEATTRIBUTES_SET.NOI_ATTRIBUTE_STRING_VEC_TYPE(0).NOI_STRING_LIST.NOI_STRING.SetValue(strFasString, substringCount)

        ' gesamt first collects the number of top-level objects to append, that is the fields and
        ' vertical and horizontal profiles of the ticked groups. Later it is reused as the
        ' progress counter.
        gesamt = 0

        Vo_VP_anz = 0

        ' Maximum starts from 0 on every run. The field count is assigned here and the profile
        ' counts below are added to it.
        ProgressBar1.Maximum = 0
        ' Fields add one progress step each, while each vertical or horizontal profile adds two:
        ' one after its own object and one after its children. With 4 fields, 3 vertical and 2
        ' horizontal profiles all ticked, gesamt is 9 and Maximum is 4 + 6 + 4 = 14, the value
        ' reached by the last increment below.
        If CheckBoxEGL.Checked = True Then
            gesamt = FassadeDB.E.Count
            ProgressBar1.Maximum = FassadeDB.E.Count
        End If

        If CheckBoxVPR.Checked = True Then
            gesamt = gesamt + FassadeDB.V.Count
            ' Each vertical profile counts once in gesamt, because it takes one slot in the root's
            ' owned list, but twice in Maximum.
            ProgressBar1.Maximum = ProgressBar1.Maximum + (FassadeDB.V.Count * 2)
        End If

        If CheckBoxHPR.Checked = True Then
            gesamt = gesamt + FassadeDB.H.Count
            ProgressBar1.Maximum = ProgressBar1.Maximum + (FassadeDB.H.Count * 2)
        End If

        ' Keine Module vorhanden
        If gesamt = 0 Then
            ' With nothing to create, the owned-object list is still resized to one entry and that
            ' entry is cleared to Nothing. Any objects beyond the first are dropped, and the list
            ' ends with a single empty slot.
            ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamt)
            Array.Clear(NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT, 0, 1)
        Else
            ' gesamt becomes the upper bound, one less than the count, so the example's 9 objects
            ' get indexes 0 to 8. ReDim Preserve keeps the template's entries at those indexes and
            ' discards the rest. Each kept entry is overwritten below, because the three loops
            ' fill every index in order.
            gesamt = gesamt - 1
            ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamt)

            ' gesamtMax is the index of the next free slot in the owned-object list and advances
            ' once per top-level object. gesamt restarts at 0 to count progress steps.
            gesamtMax = 0
            gesamt = 0


            ' Felder verabeiten

            If CheckBoxEGL.Checked = True Then

                ' Fields are written first, to slots 0 to E.Count - 1 in list order, each as a
                ' single object with an empty owned list.
                For x_GL = 0 To FassadeDB.E.Count - 1

                    f = FassadeDB.E(x_GL)

                    ' Berechnung der Verschiebung,Skalierung und Rotation

                    pos_x = f.Pkt(0).x * 1000.0
                    ' Position and sizes are reloaded from each field. This matters because the
                    ' chkGlobalMatrix path multiplies these same variables in place.
                    pos_y = f.Pkt(0).y * 1000.0
                    scale_x = f.GroesseH
                    scale_y = f.GroesseV
                    scale_z = 1.0

                    ' Berechnung der verschiedenen Elementtypen

                    Objekt = New NOI_BASIS_MACROPLACEMENT

                    ' Every field starts from the generic field template and strVorlE_GL. A check
                    ' below replaces both only when the field's ElementTyp matches and that type's
                    ' checkbox is ticked, so an E_FL field with CheckBoxEFL unticked keeps
                    ' VorlageFeld. Vorlage is not declared here, so the choice also stays in that
                    ' member after the method ends.
                    Vorlage = VorlageFeld
                    strVorl = strVorlE_GL

                    ' ElementTyp can equal at most one of these codes, so at most one branch
                    ' applies and their order does not matter. Template object and insert-point
                    ' name must be changed together: one supplies the copied identifiers, the
                    ' other the shift used in the matrix.
                    If (f.ElementTyp = "E_PA") And (CheckBoxEPA.Checked = True) Then
                        Vorlage = VorlageEPA
                        strVorl = strVorlE_PA
                    End If

                    If (f.ElementTyp = "E_FL") And (CheckBoxEFL.Checked = True) Then
                        Vorlage = VorlageEFL
                        strVorl = strVorlE_FL
                    End If

                    If (f.ElementTyp = "E_FR") And (CheckBoxEFR.Checked = True) Then
                        Vorlage = VorlageEFR
                        strVorl = strVorlE_FR
                    End If

                    If (f.ElementTyp = "E_FK") And (CheckBoxEFK.Checked = True) Then
                        Vorlage = VorlageEFK
                        strVorl = strVorlE_FK
                    End If

                    If (f.ElementTyp = "E_FS") And (CheckBoxEFS.Checked = True) Then
                        Vorlage = VorlageEFS
                        strVorl = strVorlE_FS
                    End If

                    If (f.ElementTyp = "E_TL") And (CheckBoxETL.Checked = True) Then
                        Vorlage = VorlageETL
                        strVorl = strVorlE_TL
                    End If

                    If (f.ElementTyp = "E_TR") And (CheckBoxETR.Checked = True) Then
                        Vorlage = VorlageETR
                        strVorl = strVorlE_TR
                    End If

                    If (f.ElementTyp = "E_T2") And (CheckBoxET2.Checked = True) Then
                        Vorlage = VorlageET2
                        strVorl = strVorlE_T2
                    End If

                    If (f.ElementTyp = "E_X") And (CheckBoxEX.Checked = True) Then
                        Vorlage = VorlageEX
                        strVorl = strVorlE_X
                    End If

                    ' Both UUIDs are rebuilt as new objects with their ids copied from the
                    ' template. Reference, named UUID and free attributes below are assigned
                    ' directly from the template.
                    Objekt.NOI_UUID = New NOI_UUID
                    Objekt.NOI_UUID.drawingId = Vorlage.NOI_UUID.drawingId
                    Objekt.NOI_UUID.elementId = Vorlage.NOI_UUID.elementId

                    Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                    Objekt.NOI_SEGMENT_UUID.drawingId = Vorlage.NOI_SEGMENT_UUID.drawingId
                    Objekt.NOI_SEGMENT_UUID.elementId = Vorlage.NOI_SEGMENT_UUID.elementId

                    Objekt.NOI_REFERENCE = Vorlage.NOI_REFERENCE
                    Objekt.NOI_NAMED_UUID = Vorlage.NOI_NAMED_UUID
                    Objekt.NOI_FREEATTRIBUTES_STYLE = Vorlage.NOI_FREEATTRIBUTES_STYLE
                    ' A fresh owned-object container is created for the field, and the field
                    ' branch adds nothing to it.
                    Objekt.NOI_BASIS_OWNED_OBJECTS = New NOI_BASIS_OWNED_OBJECTS

                    ' Only distortion state, name and parent-modification flag are copied from the
                    ' template style. Its matrix is not: a new all-zero NOI_GEO_MATRIX_4X4
                    ' replaces it, and the computed M is handed over further down.
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = Vorlage.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = Vorlage.NOI_BASIS_MACROPLACEMENT_STYLE.name
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = Vorlage.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                    ' Each owned object's transform starts from the identity rather than from the
                    ' template's stored matrix. It therefore depends only on the insert point, the
                    ' element's size and position, and optionally GlobalMatrix.
                    M = einheitsMatrix()

                    ' holeInsertPoint is given the template name and returns a Punkt3D. Its
                    ' negation is multiplied in before scale and placement, and unlike the other
                    ' factors its coordinates keep their x, y, z order.
                    pktE = holeInsertPoint(strVorl)

                    If chkGlobalMatrix = False Then

                        ' Without global mode, the field's raw size and 1000-fold position are
                        ' used as they are and GlobalMatrix is not applied.
                        M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                        M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                        M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                    End If

                    If chkGlobalMatrix = True Then
                        ' In global mode the field's size and position are expressed relative to
                        ' the first field. With korrekturH 0.4, a field of GroesseH 5.0 gets
                        ' scale_x 2.0, and a first point at x = 1.5 gets pos_x 1500 × 0.4 = 600.
                        ' The corrections change the variables themselves, which works because
                        ' they are reloaded for each field.
                        scale_x = scale_x * korrekturH
                        scale_y = scale_y * korrekturV
                        M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                        M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                        pos_x = pos_x * korrekturH
                        pos_y = pos_y * korrekturV
                        M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        M = matrixMult(M, GlobalMatrix)
                    End If

                    schreibeNOIMatrix(Objekt, M)

                    ' SetValue writes the finished field into slot gesamtMax of the root's owned
                    ' list. The slot exists because the list was sized to the total object count
                    ' above.
                    NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, gesamtMax)

                    gesamtMax = gesamtMax + 1

                    gesamt = gesamt + 1

                    ' One progress step per field, so after the field loop the bar stands at
                    ' E.Count.
                    ProgressBar1.Value = gesamt
                Next x_GL
            End If

            If CheckBoxVPR.Checked = True Then

                ' Vo_VP_anz is the slot of the FU child. With both DS and FU ticked, DS goes to
                ' slot 0 and FU to slot 1; otherwise FU uses slot 0. Edge elements use slot
                ' Vo_VP_anz + 1. The condition compares two Booleans, since = binds tighter than
                ' And.
                Vo_VP_anz = 0

                If CheckBoxVDS.Checked = True And CheckBoxVFU.Checked = True Then
                    Vo_VP_anz = 1
                End If

                ' Each vertical profile becomes one object in the root's owned list, plus children
                ' in its own list for the ticked DS, FU, ZL and ZR options, and it takes two
                ' progress steps.
                For i = 0 To (FassadeDB.V.Count - 1)
                    elem = FassadeDB.V(i)

                    ' The profile's first point gives its position, with the same 1000 factor used
                    ' for fields.
                    pos_x = elem.Pkt(0).x * 1000.0
                    pos_y = elem.Pkt(0).y * 1000.0
                    ' A vertical profile is stretched only along its length, which goes to scale_y
                    ' (the third matrix axis). Width and depth stay 1.0. With Laenge 2.7 and
                    ' global mode on, scale_y becomes 2.7 × korrekturV.
                    scale_y = elem.Laenge
                    scale_x = 1.0
                    scale_z = 1.0

                    ' The object is built from VorlageVElement, including its segment UUID. Every
                    ' child and every horizontal object below also copies its segment UUID from
                    ' VorlageVElement, while its other identifiers come from its own template.
                    Objekt = New NOI_BASIS_MACROPLACEMENT

                    Objekt.NOI_UUID = New NOI_UUID
                    Objekt.NOI_UUID.drawingId = VorlageVElement.NOI_UUID.drawingId
                    Objekt.NOI_UUID.elementId = VorlageVElement.NOI_UUID.elementId

                    Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                    Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                    Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                    Objekt.NOI_REFERENCE = VorlageVElement.NOI_REFERENCE
                    Objekt.NOI_NAMED_UUID = VorlageVElement.NOI_NAMED_UUID
                    Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageVElement.NOI_FREEATTRIBUTES_STYLE
                    ' The DS, FU, ZL and ZR children are attached to this container, by indexing
                    ' the owned list at gesamtMax after this object has been written there.
                    Objekt.NOI_BASIS_OWNED_OBJECTS = New NOI_BASIS_OWNED_OBJECTS

                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageVElement.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageVElement.NOI_BASIS_MACROPLACEMENT_STYLE.name
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageVElement.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                    M = einheitsMatrix()

                    strVorl = strVorlV_PR

                    ' strVorlV_PR names the insert point for the profile itself. Each child branch
                    ' below switches strVorl to its own name before calling holeInsertPoint.
                    pktE = holeInsertPoint(strVorl)

                    If chkGlobalMatrix = False Then

                        M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                        M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                        M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                    End If

                    If chkGlobalMatrix = True Then
                        ' The corrections are applied here once per profile, and the variables
                        ' keep the corrected values. The child branches reuse scale_x, scale_y,
                        ' pos_x and pos_y without correcting them again, so each child is scaled
                        ' and placed like its profile and differs only in template and insert
                        ' point.
                        scale_x = scale_x * korrekturH
                        scale_y = scale_y * korrekturV
                        M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                        M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                        pos_x = pos_x * korrekturH
                        pos_y = pos_y * korrekturV
                        M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        M = matrixMult(M, GlobalMatrix)
                    End If

                    schreibeNOIMatrix(Objekt, M)

                    ' The profile is stored at gesamtMax before any child is attached, because the
                    ' child branches reach its owned list through that slot. gesamtMax advances
                    ' only after all children are in place.
                    NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, gesamtMax)

                    gesamt = gesamt + 1

                    ' First of the two progress steps for this profile.
                    ProgressBar1.Value = gesamt

                    'Vorhangprofil

                    If CheckBoxVDS.Checked = True Then

                        ' The DS child goes to slot 0 of the profile's own list. Unlike the
                        ' profile, it gets no new owned-object container of its own.
                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageVDS.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageVDS.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageVDS.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageVDS.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageVDS.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageVDS.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageVDS.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageVDS.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        ' Children start from the identity too. Only the template name passed to
                        ' holeInsertPoint differs from the profile, so each child is shifted by
                        ' its own insert point before the shared scale and position.
                        M = einheitsMatrix()

                        strVorl = strVorlV_DS

                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            ' No correction factors are applied in this branch, because scale_x,
                            ' scale_y, pos_x and pos_y still hold the values already corrected for
                            ' the profile. Multiplying again would apply the factors twice.
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        'einfüegn

                        ' erzeuge Platz für Vorhangschiene und Vorhangprofil
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(0)

                        ' ReDim Preserve to upper bound 0 gives the profile's list exactly one
                        ' slot. DS is handled before FU and the edge elements because those later
                        ' steps grow the list with Preserve; a ReDim to bound 0 after them would
                        ' cut off slots already filled.
                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, 0)

                    End If

                    ' The FU child goes to slot Vo_VP_anz. That is 1 when DS was also placed,
                    ' which grows the list from one to two entries with DS kept in slot 0, and 0
                    ' when FU is the only profile child.
                    If CheckBoxVFU.Checked = True Then

                        ' Vorhangprofil

                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageVFU.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageVFU.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageVFU.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageVFU.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageVFU.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageVFU.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageVFU.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageVFU.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        M = einheitsMatrix()

                        strVorl = strVorlV_FU

                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        'einfüegn

                        ' erzeuge Platz für Vorhangprofil
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Vo_VP_anz)

                        ' ReDim Preserve to Vo_VP_anz keeps the DS entry when the list already has
                        ' it. With Vo_VP_anz 0 it makes a one-slot list for FU alone.
                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, Vo_VP_anz)

                    End If

                    ' Left edge test: GL is set to H = -1, V = 0 before RandElementV is called
                    ' with the profile. VB's And evaluates both operands, so RandElementV runs
                    ' even when CheckBoxVZL is unticked. Only the combined result decides whether
                    ' the ZL child is created.
                    GL.H = -1
                    GL.V = 0

                    If CheckBoxVZL.Checked = True And RandElementV(elem, GL) Then

                        ' zeitliches Ausfachungselement

                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageVZL.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageVZL.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageVZL.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageVZL.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageVZL.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageVZL.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageVZL.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageVZL.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        M = einheitsMatrix()

                        ' ZL uses the insert point of strVorlV_ZL and, like the other children,
                        ' the profile's already corrected scale and position.
                        strVorl = strVorlV_ZL

                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        ' Erzeuge Platz für Zeitliches Ausfachungselement
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Vo_VP_anz + 1)
                        ' The edge child goes one slot past the profile children: slot 2 with both
                        ' DS and FU ticked, slot 1 with only one of them.
                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, Vo_VP_anz + 1)
                    End If

                    ' Right edge test: GL becomes H = 1, V = 0. The call runs regardless of
                    ' CheckBoxVZR, because And does not short-circuit.
                    GL.H = 1
                    GL.V = 0

                    If CheckBoxVZR.Checked = True And RandElementV(elem, GL) Then

                        ' zeitliches Ausfachungselement

                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageVZR.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageVZR.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageVZR.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageVZR.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageVZR.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageVZR.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageVZR.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageVZR.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        M = einheitsMatrix()

                        strVorl = strVorlV_ZR

                        ' ZR is placed at Vo_VP_anz + 1, the same slot index the left-edge branch
                        ' uses.
                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        ' Erzeuge Platz für Zeitliches Ausfachungselement
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Vo_VP_anz + 1)
                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, Vo_VP_anz + 1)
                    End If

                    ' Second progress step for this profile, taken after all its children. With 3
                    ' vertical profiles the bar advances by 6 in this loop, matching the doubled
                    ' count added to Maximum.
                    gesamt = gesamt + 1

                    ' Only now does gesamtMax move on, so every child above was attached to this
                    ' profile's slot.
                    gesamtMax = gesamtMax + 1

                    ProgressBar1.Value = gesamt
                Next

            End If


            If CheckBoxHPR.Checked = True Then
                ' Horizontal profiles follow the vertical ones in the owned list and use the same
                ' slot scheme: HDS in slot 0, HFU in slot Vo_VP_anz, and the HFB and HZA edge
                ' elements in slot Vo_VP_anz + 1.
                Vo_VP_anz = 0

                If CheckBoxHDS.Checked = True And CheckBoxHFU.Checked = True Then
                    Vo_VP_anz = 1
                End If

                For i = 0 To (FassadeDB.H.Count - 1)

                    elem = FassadeDB.H(i)

                    ' Position comes from the profile's first point, with the same 1000 factor.
                    pos_x = elem.Pkt(0).x * 1000.0
                    pos_y = elem.Pkt(0).y * 1000.0
                    scale_y = 1.0
                    ' A horizontal profile is stretched only along x: its length goes to scale_x
                    ' and scale_y stays 1.0. In global mode scale_y becomes korrekturV, for
                    ' example 0.4 when the first field is 2.5 high.
                    scale_x = elem.Laenge
                    scale_z = 1.0

                    Objekt = New NOI_BASIS_MACROPLACEMENT

                    Objekt.NOI_UUID = New NOI_UUID
                    Objekt.NOI_UUID.drawingId = VorlageHElement.NOI_UUID.drawingId
                    Objekt.NOI_UUID.elementId = VorlageHElement.NOI_UUID.elementId

                    Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                    Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                    Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                    Objekt.NOI_REFERENCE = VorlageHElement.NOI_REFERENCE
                    Objekt.NOI_NAMED_UUID = VorlageHElement.NOI_NAMED_UUID
                    Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageHElement.NOI_FREEATTRIBUTES_STYLE
                    ' The HDS, HFU, HFB and HZA children are attached to this new container.
                    Objekt.NOI_BASIS_OWNED_OBJECTS = New NOI_BASIS_OWNED_OBJECTS

                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageHElement.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageHElement.NOI_BASIS_MACROPLACEMENT_STYLE.name
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageHElement.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                    Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                    M = einheitsMatrix()

                    strVorl = strVorlH_PR

                    pktE = holeInsertPoint(strVorl)

                    If chkGlobalMatrix = False Then

                        M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                        M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                        M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                    End If

                    If chkGlobalMatrix = True Then
                        ' As for vertical profiles, the correction factors are applied once here,
                        ' and the child branches reuse the corrected values without further
                        ' correction.
                        scale_x = scale_x * korrekturH
                        scale_y = scale_y * korrekturV
                        M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                        M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                        pos_x = pos_x * korrekturH
                        pos_y = pos_y * korrekturV
                        M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        M = matrixMult(M, GlobalMatrix)
                    End If

                    schreibeNOIMatrix(Objekt, M)

                    ' The horizontal profile is stored at gesamtMax before its children, which
                    ' reach its owned list through that slot.
                    NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, gesamtMax)

                    gesamt = gesamt + 1

                    ' First of the two progress steps for this horizontal profile.
                    ProgressBar1.Value = gesamt
                    ' Horizontales Vorhangschienenteil
                    If CheckBoxHDS.Checked = True Then

                        ' The HDS child goes to slot 0 of the profile's list, created with ReDim
                        ' Preserve to bound 0 before HFU or an edge element can grow it.
                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageHDS.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageHDS.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageHDS.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageHDS.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageHDS.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageHDS.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageHDS.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageHDS.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        M = einheitsMatrix()

                        strVorl = strVorlH_DS

                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            ' Children reuse the corrected values and multiply in GlobalMatrix
                            ' without applying korrekturH or korrekturV a second time.
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        'einfüegn

                        ' erzeuge Platz für horizontlaes Vorhangsschienenteil
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(0)

                        ' ReDim Preserve to bound 0 leaves a one-slot list, so this step must come
                        ' before HFU and the edge elements, which extend the list with Preserve.
                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, 0)


                    End If

                    ' Horizontales Vorhangprofil
                    If CheckBoxHFU.Checked = True Then

                        ' The HFU child goes to slot Vo_VP_anz: 1 when HDS is also ticked, with
                        ' HDS kept in slot 0, and 0 otherwise.
                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageHFU.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageHFU.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageHFU.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageHFU.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageHFU.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageHFU.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageHFU.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageHFU.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        M = einheitsMatrix()

                        strVorl = strVorlH_FU

                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        'einfüegn

                        ' erzeuge Platz für horizontales Vorhangsprofil
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Vo_VP_anz)

                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, Vo_VP_anz)

                    End If

                    ' Bottom edge test: GL becomes H = 0, V = -1 before RandElementH is called.
                    ' Both operands of And are evaluated, so RandElementH runs even when
                    ' CheckBoxHFB is unticked.
                    GL.H = 0
                    GL.V = -1

                    If CheckBoxHFB.Checked = True And RandElementH(elem, GL) Then

                        ' horizontales äußeres Ausfachungselement boden

                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageHFB.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageHFB.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageHFB.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageHFB.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageHFB.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageHFB.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageHFB.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageHFB.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        M = einheitsMatrix()

                        strVorl = strVorlH_FB

                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        'einfüegn


                        ' erzeuge Platz für horizontales Ausfachungselement boden
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Vo_VP_anz + 1)
                        ' HFB goes to slot Vo_VP_anz + 1: slot 2 with both HDS and HFU ticked,
                        ' slot 1 with only one of them.
                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, Vo_VP_anz + 1)

                    End If

                    ' Top edge test: GL becomes H = 0, V = 1, and RandElementH is called for this
                    ' profile regardless of CheckBoxHZA.
                    GL.H = 0
                    GL.V = 1

                    If CheckBoxHZA.Checked = True And RandElementH(elem, GL) Then

                        ' horizontales äußeres Ausfachungselement ecke

                        Objekt = New NOI_BASIS_MACROPLACEMENT

                        Objekt.NOI_UUID = New NOI_UUID
                        Objekt.NOI_UUID.drawingId = VorlageHZA.NOI_UUID.drawingId
                        Objekt.NOI_UUID.elementId = VorlageHZA.NOI_UUID.elementId

                        Objekt.NOI_SEGMENT_UUID = New NOI_SEGMENT_UUID
                        Objekt.NOI_SEGMENT_UUID.drawingId = VorlageVElement.NOI_SEGMENT_UUID.drawingId
                        Objekt.NOI_SEGMENT_UUID.elementId = VorlageVElement.NOI_SEGMENT_UUID.elementId

                        Objekt.NOI_REFERENCE = VorlageHZA.NOI_REFERENCE
                        Objekt.NOI_NAMED_UUID = VorlageHZA.NOI_NAMED_UUID
                        Objekt.NOI_FREEATTRIBUTES_STYLE = VorlageHZA.NOI_FREEATTRIBUTES_STYLE

                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState = VorlageHZA.NOI_BASIS_MACROPLACEMENT_STYLE.distortionState
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.name = VorlageHZA.NOI_BASIS_MACROPLACEMENT_STYLE.name
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour = VorlageHZA.NOI_BASIS_MACROPLACEMENT_STYLE.hasParentModificationBehaviour
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4 = New NOI_GEO_MATRIX_4X4
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m11 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m12 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m13 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m14 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m21 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m22 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m23 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m24 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m31 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m32 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m33 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m34 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m41 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m42 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m43 = 0.0
                        Objekt.NOI_BASIS_MACROPLACEMENT_STYLE.NOI_GEO_MATRIX_4X4.m44 = 0.0

                        M = einheitsMatrix()

                        strVorl = strVorlH_ZA

                        pktE = holeInsertPoint(strVorl)

                        If chkGlobalMatrix = False Then

                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                        End If

                        If chkGlobalMatrix = True Then
                            M = matrixMult(M, translationMatrix(-(pktE.x), -(pktE.y), -(pktE.z)))
                            M = matrixMult(M, scaleMatrix(scale_x, scale_z, scale_y))
                            M = matrixMult(M, translationMatrix(pos_x, pos_z, pos_y))
                            M = matrixMult(M, GlobalMatrix)
                        End If

                        schreibeNOIMatrix(Objekt, M)

                        'einfüegn

                        ' erzeuge Platz für horizontales Ausfachhungselement ecke
                        ReDim Preserve NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(Vo_VP_anz + 1)
                        ' HZA uses slot Vo_VP_anz + 1, the same slot index as the bottom-edge
                        ' branch.
                        NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT(gesamtMax).NOI_BASIS_OWNED_OBJECTS.NOI_BASIS_MACROPLACEMENT.SetValue(Objekt, Vo_VP_anz + 1)

                    End If

                    ' Second progress step for this horizontal profile. After this loop the bar
                    ' stands at E.Count + 2 × V.Count + 2 × H.Count, the Maximum set above.
                    gesamt = gesamt + 1

                    ' gesamtMax advances only after all children are attached. After the last
                    ' horizontal profile it equals the total object count, one past the upper
                    ' bound used for the ReDim.
                    gesamtMax = gesamtMax + 1

                    ProgressBar1.Value = gesamt
                Next
            End If
        End If
    End Sub
End Class
