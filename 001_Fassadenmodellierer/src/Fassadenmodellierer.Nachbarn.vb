' Resizes one field of a facade vertically or horizontally and adjusts the fields that share its
' edges. Each resize first decides which side of the field stays put and turns that into a
' direction. addFeldzuListen then fills the shared Positivliste (fields that grow) and
' Negativliste (fields that shrink) by walking shared edges back and forth. The size change is
' clamped so no listed field goes below zero, added to the growing fields and subtracted from the
' shrinking ones, which get the opposite fix.
Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

#Region "Nachbarn"

    Public Sub aendereFeldGroesseV(ByRef temp1 As Fassade, ByVal t As Integer, ByVal deltaV As Double, ByVal tmpfix As Fix)
        Dim i As Integer, breite As Double
        Dim rich As Richtung
        Positivliste.Clear()
        Negativliste.Clear()
        ' The fix side is read from FassadeDB, not temp1: a field touching the bottom (y = 0)
        ' keeps its lower edge, one reaching the facade top keeps its upper edge, and the top
        ' check wins when both hold.
        If FassadeDB.E.Item(t).pkt(0).y = 0 Then tmpfix.U = True : tmpfix.O = False
        If FassadeDB.E.Item(t).pkt(3).y = FassadeDB.f.Pkt(3).y Then tmpfix.O = True : tmpfix.U = False
        ' Fixed bottom looks upwards (V = 1), fixed top downwards (V = -1); with neither flag set,
        ' rich keeps its zero default.
        If tmpfix.U = True Then rich.V = 1 : rich.H = 0
        If tmpfix.O = True Then rich.V = -1 : rich.H = 0



        addFeldzuListen(temp1, t, rich)
        ' Shrinking is limited by the smallest growing field and growing by the smallest shrinking
        ' field; e.g. deltaV = -5 with growing sizes 3 and 8 becomes -3 at the first field, and 8
        ' then no longer limits it.
        If deltaV < 0 Then
            For i = 0 To Positivliste.Count - 1
                If Math.Abs(deltaV) > temp1.E.Item(Positivliste.Item(i)).groesseV Then deltaV = -temp1.E.Item(Positivliste.Item(i)).groesseV
            Next
        End If
        If deltaV > 0 Then
            For i = 0 To Negativliste.Count - 1
                If Math.Abs(deltaV) > temp1.E.Item(Negativliste.Item(i)).groesseV Then deltaV = temp1.E.Item(Negativliste.Item(i)).groesseV
            Next
        End If
        'AddFeld
        For i = 0 To Positivliste.Count - 1
            breite = temp1.E.Item(Positivliste.Item(i)).groessev + deltaV
            setzeFeldGroesseVinDB(temp1, Positivliste.Item(i), breite, tmpfix)
        Next
        ' Shrinking fields get the opposite fix and the negated delta, so each loses what each
        ' growing field gains.
        tmpfix = negiereFix(tmpfix)
        deltaV = -1 * deltaV
        For i = 0 To Negativliste.Count - 1
            breite = temp1.E.Item(Negativliste.Item(i)).groessev + deltaV
            setzeFeldGroesseVinDB(temp1, Negativliste.Item(i), breite, tmpfix)
        Next


    End Sub


    Public Sub addFeldzuListen(ByRef temp1 As Fassade, ByVal t As Integer, ByVal Richtg As Richtung)
        Dim nbft As New Feld
        Dim nbfnr As Integer
        Dim temp As New Feld
        Dim tmparray As New ArrayList
        Dim i As Integer, autoResize As Boolean


        ' A field already in Positivliste has been handled, so a repeated call adds nothing.
        If Not Positivliste.Contains(t) Then
            Positivliste.Add(t)

            nbft = sucheNachbarFeld(temp1, t, Richtg, nbfnr, autoResize)
            ' When sucheNachbarFeld reports autoResize, only that one neighbour shrinks and no
            ' edge walk follows.
            If autoResize = True Then
                Negativliste.Add(nbfnr)
            Else
                Dim tmp4 As Boolean = False

                ' Otherwise every field on t's edge in the given direction becomes a shrinking
                ' field.
                tmparray = sucheFeldaufKante(temp1, t, Richtg)

                For i = 0 To tmparray.Count - 1
                    If Not Negativliste.Contains(tmparray.Item(i)) Then
                        Negativliste.Add(tmparray.Item(i))
                        tmp4 = True
                    End If
                Next
                Dim c As Integer, e As Integer

                ' Alternates until stable: fields facing back from each shrinking field join the
                ' growing list, then fields beyond each growing field join the shrinking list.
                ' Only the second pass decides whether to repeat, since tmp4 is cleared before it.
                ' For bounds are evaluated once, so entries added during a pass are visited next
                ' round; the two flips leave Richtg unchanged per round.
                Do
                    tmp4 = False
                    'Einmal in die eine richtg vom Kriteriumsfeld weg gucken
                    Richtg = negiereRichtg(Richtg)

                    For e = 0 To Negativliste.Count - 1
                        tmparray = sucheFeldaufKante(temp1, CInt(Negativliste.Item(e)), Richtg)
                        For i = 0 To tmparray.Count - 1
                            If Not Positivliste.Contains(tmparray.Item(i)) Then
                                Positivliste.Add(tmparray.Item(i))
                                tmp4 = True
                            End If
                        Next
                    Next
                    'Jetzt in die andere Richtung gucken
                    tmp4 = False
                    Richtg = negiereRichtg(Richtg)
                    For c = 0 To Positivliste.Count - 1
                        tmparray = sucheFeldaufKante(temp1, CInt(Positivliste.Item(c)), Richtg)
                        For i = 0 To tmparray.Count - 1
                            If Not Negativliste.Contains(tmparray.Item(i)) Then
                                Negativliste.Add(tmparray.Item(i))
                                tmp4 = True
                            End If
                        Next
                    Next

                Loop While tmp4
            End If
        End If
    End Sub

    Public Sub aendereFeldGroesseH(ByRef temp1 As Fassade, ByVal t As Integer, ByVal deltaH As Double, ByVal tmpfix As Fix)
        Dim i As Integer, breite As Double
        Dim rich As Richtung

        Positivliste.Clear()
        Negativliste.Clear()
        ' Touching the left edge (x = 0) fixes L and looks right (H = 1); reaching the facade's
        ' right edge fixes R, looks left, and wins if both hold.
        If FassadeDB.E.Item(t).pkt(0).x = 0 Then tmpfix.L = True : tmpfix.R = False
        If FassadeDB.E.Item(t).pkt(1).x = FassadeDB.f.Pkt(1).x Then tmpfix.R = True : tmpfix.L = False
        If tmpfix.L = True Then rich.V = 0 : rich.H = 1
        If tmpfix.R = True Then rich.V = 0 : rich.H = -1

        addFeldzuListen(temp1, t, rich)
        ' Same clamp as the vertical case, using groesseh.
        If deltaH < 0 Then
            For i = 0 To Positivliste.Count - 1
                If Math.Abs(deltaH) > temp1.E.Item(Positivliste.Item(i)).groesseh Then deltaH = -temp1.E.Item(Positivliste.Item(i)).groesseh
            Next
        End If
        If deltaH > 0 Then
            For i = 0 To Negativliste.Count - 1
                If Math.Abs(deltaH) > temp1.E.Item(Negativliste.Item(i)).groesseh Then deltaH = temp1.E.Item(Negativliste.Item(i)).groesseh
            Next
        End If
        'AddFeld
        For i = 0 To Positivliste.Count - 1
            breite = temp1.E.Item(Positivliste.Item(i)).groesseh + deltaH
            setzeFeldGroesseHinDB(temp1, Positivliste.Item(i), breite, tmpfix)
        Next
        tmpfix = negiereFix(tmpfix)
        deltaH = -1 * deltaH
        For i = 0 To Negativliste.Count - 1
            breite = temp1.E.Item(Negativliste.Item(i)).groesseh + deltaH
            setzeFeldGroesseHinDB(temp1, Negativliste.Item(i), breite, tmpfix)
        Next

    End Sub

    ''' <summary>
    ''' Always sets one flag of each pair: O becomes U and anything else becomes O; L becomes R and
    ''' anything else becomes L, so U and L in gives O and R out.
    ''' </summary>
    Function negiereFix(ByVal fix As Fix) As Fix
        If fix.O Then
            negiereFix.U = True
            negiereFix.O = False
        Else
            negiereFix.O = True
            negiereFix.U = False
        End If
        If fix.L Then
            negiereFix.L = False
            negiereFix.R = True
        Else
            negiereFix.L = True
            negiereFix.R = False
        End If
        Return negiereFix
    End Function
#End Region

    ''' <summary>
    ''' Flips the sign of the single nonzero component; each test reads the input, so later lines
    ''' don't undo earlier ones, and a zero direction comes back as zero.
    ''' </summary>
    Function negiereRichtg(ByVal Richtg As Richtung) As Richtung
        If Richtg.V = 1 Then negiereRichtg.V = -1 : negiereRichtg.H = 0
        If Richtg.V = -1 Then negiereRichtg.V = 1 : negiereRichtg.H = 0
        If Richtg.H = 1 Then negiereRichtg.V = 0 : negiereRichtg.H = -1
        If Richtg.H = -1 Then negiereRichtg.V = 0 : negiereRichtg.H = 1

    End Function
End Class
