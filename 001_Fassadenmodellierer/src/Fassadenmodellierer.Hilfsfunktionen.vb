' Provides the form's shared numeric and lookup helpers: 4x4 homogeneous transform matrices, their
' product, inversion and application to 3D points, tolerance-based Double comparisons, and key
' lookups in ResX resource files. Every matrix builder starts from einheitsMatrix and follows a
' column-vector convention: transfPoint reads the translation from column 3 and the projective
' divisor from row 3. As a result, matrixMult(A, B) gives a transform that applies A first and
' then B. The comparison helpers differ only in which class-level tolerance they use. The ResX
' readers open the file anew on each call and scan it linearly for the first matching key.
Imports System.Math
Imports System.Array
Imports System.IO.Directory
Imports System.IO.File
Imports System.Resources
Imports System.IO

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form


#Region "Declarations"
#End Region

    ''' <summary>
    ''' Builds the identity and overwrites the first three diagonal entries, so scaleMatrix(2, 1, 1)
    ''' doubles x and leaves y and z as they are when used with transfPoint.
    ''' </summary>
    Function scaleMatrix(ByVal zoomX As Double, ByVal zoomy As Double, ByVal zoomz As Double) As System.Array
        Dim scaleMat(3, 3) As Double
        scaleMat = einheitsMatrix()
        scaleMat(0, 0) = zoomX
        scaleMat(1, 1) = zoomy
        scaleMat(2, 2) = zoomz
        Return scaleMat
    End Function

    ''' <summary>
    ''' Places the offsets in column 3 of rows 0 to 2, which is where transfPoint adds them to the
    ''' point. For example, translationMatrix(5, 0, 0) moves (1, 2, 3) to (6, 2, 3).
    ''' </summary>
    Function translationMatrix(ByVal transX As Double, ByVal transy As Double, ByVal transz As Double) As System.Array
        Dim scaleMat(3, 3) As Double
        scaleMat = einheitsMatrix()
        scaleMat(0, 3) = transX
        scaleMat(1, 3) = transy
        scaleMat(2, 3) = transz
        Return scaleMat
    End Function

    ''' <summary>
    ''' Rotation about the z axis by rotz radians, since System.Math Sin and Cos take radians. With
    ''' transfPoint, x' = x·cos − y·sin and y' = x·sin + y·cos, so rotz = π/2 turns (1, 0, 0) into
    ''' (0, 1, 0); z is untouched.
    ''' </summary>
    Function rotationMatrix(ByVal rotz As Double) As System.Array
        Dim rotationMat(3, 3) As Double
        rotationMat = einheitsMatrix()
        rotationMat(0, 0) = Cos(rotz)
        rotationMat(1, 0) = Sin(rotz)
        rotationMat(0, 1) = -Sin(rotz)
        rotationMat(1, 1) = Cos(rotz)
        Return rotationMat
    End Function

    ''' <summary>
    ''' Rotation about the x axis, giving y' = y·cos − z·sin and z' = y·sin + z·cos; x is unchanged.
    ''' </summary>
    Function rotationxMatrix(ByVal rotx As Double) As System.Array
        Dim rotationMat(3, 3) As Double
        rotationMat = einheitsMatrix()
        rotationMat(1, 1) = Cos(rotx)
        rotationMat(2, 1) = Sin(rotx)
        rotationMat(1, 2) = -Sin(rotx)
        rotationMat(2, 2) = Cos(rotx)
        Return rotationMat
    End Function

    ''' <comment>
    ''' Einheitsmatrix
    ''' </comment>
    Function einheitsMatrix() As System.Array
        ' Returns a new 4x4 identity array on each call, so callers may modify the result without
        ' affecting other matrices.
        Dim row, col As Integer
        Dim Matrix(3, 3) As Double
        For row = 0 To 3
            For col = 0 To 3
                Matrix(row, col) = 0.0
            Next
        Next
        Matrix(0, 0) = 1.0
        Matrix(1, 1) = 1.0
        Matrix(2, 2) = 1.0
        Matrix(3, 3) = 1.0
        einheitsMatrix = Matrix
    End Function

    ''' <comment>
    ''' Matrixmultiplikation 4 x 4
    ''' </comment>
    Function matrixMult(ByVal m1 As Object, ByVal m2 As Object) As System.Array
        ' Parameters are Object and indexed late-bound, so any 2D array with indices 0 to 3 is
        ' accepted.
        Dim row, col, i As Integer
        Dim Matrix(3, 3) As Double
        Dim mul As Double
        For row = 0 To 3
            For col = 0 To 3
                mul = 0
                For i = 0 To 3
                    ' Sums m2(row, i)·m1(i, col), so the result is m2 × m1 in the usual notation.
                    ' With column vectors, m1 acts first. For example,
                    ' matrixMult(translationMatrix(5, 0, 0), rotationMatrix(π/2)) maps the origin
                    ' to (5, 0, 0) and then to (0, 5, 0). Swapping the arguments reverses that
                    ' order.
                    mul = mul + m1(i, col) * m2(row, i)
                Next
                Matrix(row, col) = mul
            Next
        Next
        matrixMult = Matrix
    End Function

    ''' <summary>
    ''' pkt needs at least three components; only indices 0 to 2 are read, and the point is treated
    ''' as having w = 1.
    ''' </summary>
    Function transfPoint(ByVal m As System.Array, ByVal pkt As System.Array) As System.Array
        Dim point(2) As Double
        Dim divider As Double

        ' Row 3 gives the homogeneous weight. For matrices built here it stays (0, 0, 0, 1), so
        ' divider is 1. If it is 0, the Double divisions yield infinity or NaN rather than an
        ' exception.
        divider = pkt(0) * m(3, 0) + pkt(1) * m(3, 1) + pkt(2) * m(3, 2) + m(3, 3)

        point(0) = (pkt(0) * m(0, 0) + pkt(1) * m(0, 1) + pkt(2) * m(0, 2) + m(0, 3)) / divider
        point(1) = (pkt(0) * m(1, 0) + pkt(1) * m(1, 1) + pkt(2) * m(1, 2) + m(1, 3)) / divider
        point(2) = (pkt(0) * m(2, 0) + pkt(1) * m(2, 1) + pkt(2) * m(2, 2) + m(2, 3)) / divider

        transfPoint = point
    End Function

    Function MatInv(ByVal Mat1 As Object) As System.Array

        '
        'Inverse einer Matrix(n,n)
        '

        Dim MSERIAL As Integer = 4 ' Dimension von Matrix ist MSERIAL
        ' The input is copied into 1-based arrays of size 5; index 0 of each dimension is never
        ' used in the elimination.
        Dim a(MSERIAL, MSERIAL) As Double
        Dim aInv(MSERIAL, MSERIAL) As Double
        Dim akk() As Double
        Dim bkk() As Double
        Dim IK() As Double
        Dim pivot As Double
        Dim w As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim NN As Integer

        ' A Nothing input shows a message and returns Nothing, so callers must check the result.
        If (Mat1 Is Nothing) Then
            MsgBox(strMsgBoxInvMatrixNothing)
            Return Nothing
        End If

        'Eingabe von Mat1 -> a(i,j) in a Object Matrix
        For i = 1 To MSERIAL
            For j = 1 To MSERIAL
                a(i, j) = Mat1(i - 1, j - 1)
            Next j
        Next i

        ' akk and bkk record, for each elimination step, the row and column of the chosen pivot,
        ' which the final column swaps replay in reverse. IK marks columns already used as pivots.
        ReDim akk(MSERIAL), bkk(MSERIAL), IK(MSERIAL)


        'Anfang
        For i = 1 To MSERIAL
            IK(i) = 0
        Next i

        For i = 1 To MSERIAL
            w = 0
            For j = 1 To MSERIAL
                If IK(j) <> 1 Then
                    For k = 1 To MSERIAL
                        ' Full pivoting: searches all rows and columns not yet used for the
                        ' largest absolute value. Because of <=, the last of several equal maxima
                        ' wins, and w starting at 0 guarantees that some entry is chosen.
                        If IK(k) <> 1 And w <= Abs(a(j, k)) Then
                            m = k
                            NN = j
                            w = Abs(a(j, k))
                        End If
                    Next k
                End If
            Next j

            IK(m) = IK(m) + 1
            ' Moves the pivot row so the pivot lands on the diagonal at (m, m). The same IK index
            ' then marks both its row and its column as used.
            If NN <> m Then
                For j = 1 To MSERIAL
                    Tausche(a(NN, j), a(m, j))
                Next j
            End If
            akk(i) = NN
            bkk(i) = m

            ' A near-zero pivot means the matrix is treated as singular. Exit Function leaves the
            ' return value at Nothing after the message is shown.
            If Abs(a(m, m)) < 1.0 * 10 ^ -300 Then
                MsgBox(strMsgBoxUnableToInvMatrix)
                Exit Function
            End If

            pivot = a(m, m)
            ' Setting the diagonal to 1 before dividing the row leaves 1/pivot there. This lets
            ' the inverse build up in place in a without a separate identity matrix.
            a(m, m) = 1
            For j = 1 To MSERIAL
                a(m, j) = a(m, j) / pivot
            Next j

            For j = 1 To MSERIAL
                If j <> m Then
                    pivot = a(j, m)
                    ' Zeroing a(j, m) before subtracting makes that entry end up as −factor/pivot,
                    ' which is the inverse's value for that position in the in-place Gauss-Jordan
                    ' scheme.
                    a(j, m) = 0
                    For k = 1 To MSERIAL
                        a(j, k) = a(j, k) - a(m, k) * pivot
                    Next k
                End If
            Next j
        Next i

        For i = 1 To MSERIAL
            ' Undoes the row swaps as column swaps in reverse step order. Skipping this would
            ' return the inverse with its columns permuted.
            j = MSERIAL + 1 - i
            If akk(j) <> bkk(j) Then
                NN = CInt(akk(j))
                m = CInt(bkk(j))
                For k = 1 To MSERIAL
                    Tausche(a(k, NN), a(k, m))
                Next k
            End If
        Next i

        ReDim akk(0)
        ReDim bkk(0)
        ReDim IK(0)

        For i = 1 To MSERIAL
            For j = 1 To MSERIAL
                ' aInv was declared with upper bound 4, so the returned array is 5x5: indices 0 to
                ' 3 hold the inverse, and row and column 4 stay zero.
                aInv(i - 1, j - 1) = a(i, j)
            Next j
        Next i

        'Matrix invers aInv
        MatInv = aInv

    End Function

    Private Sub Tausche(ByRef A As Double, ByRef B As Double)
        Dim D As Double
        ' Both arguments are ByRef, so passing array elements swaps them inside the array itself.
        D = A : A = B : B = D
    End Sub

    Function korrMatrix(ByVal m1 As Object) As System.Array
        ' Replaces each of the first three diagonal entries that lies within ungenaum of zero by
        ' ±ungenaum, keeping its sign; an exact 0 becomes +ungenaum. Since m1 refers to the
        ' caller's array, that array is changed and also returned.
        If dGleichm(m1(0, 0), 0) Then
            If m1(0, 0) < 0 Then
                m1(0, 0) = -ungenaum
            End If
            If m1(0, 0) >= 0 Then
                m1(0, 0) = ungenaum
            End If
        End If

        If dGleichm(m1(1, 1), 0) Then
            If m1(1, 1) < 0 Then
                m1(1, 1) = -ungenaum
            End If
            If m1(1, 1) >= 0 Then
                m1(1, 1) = ungenaum
            End If
        End If

        If dGleichm(m1(2, 2), 0) Then
            If m1(2, 2) < 0 Then
                m1(2, 2) = -ungenaum
            End If
            If m1(2, 2) >= 0 Then
                m1(2, 2) = ungenaum
            End If
        End If
        korrMatrix = m1
    End Function

    Function gleichtxt(ByVal x As Double, ByVal y As Double) As Boolean
        ' Uses a fixed tolerance of 0.0001, independent of the class tolerances used below.
        gleichtxt = Abs(x - y) < 0.0001
    End Function

    Public Function dGleichcad(ByVal x As Double, ByVal y As Double) As Boolean
        ' Both tests are strict, so a difference of exactly ungenau makes dGleichcad and
        ' dungleichcad both False.
        dGleichcad = Abs(x - y) < ungenau
    End Function

    Public Function dGleichm(ByVal x As Double, ByVal y As Double) As Boolean
        dGleichm = Abs(x - y) < ungenaum
    End Function

    Public Function dungleichcad(ByVal x As Double, ByVal y As Double) As Boolean
        dungleichcad = Abs(x - y) > ungenau
    End Function

    Public Function dgroessercad(ByVal x As Double, ByVal y As Double) As Boolean
        dgroessercad = x - y > ungenau
    End Function

    ''' <summary>
    ''' The dEspilon group pairs up as exact complements: dkleiner is Not dgroesserGleich and
    ''' dgroesser is Not dkleinerGleich. With a tolerance of 0.01, x = 1.005 and y = 1 count as
    ''' equal, as both &lt;= and &gt;=, and as neither &lt; nor &gt;.
    ''' </summary>
    Public Function dGleich(ByVal x As Double, ByVal y As Double) As Boolean
        dGleich = Abs(x - y) < dEspilon
    End Function

    Public Function dkleinerGleich(ByVal x As Double, ByVal y As Double) As Boolean
        dkleinerGleich = x - y < dEspilon
    End Function

    Public Function dgroesserGleich(ByVal x As Double, ByVal y As Double) As Boolean
        dgroesserGleich = y - x < dEspilon
    End Function

    Public Function dkleiner(ByVal x As Double, ByVal y As Double) As Boolean
        dkleiner = y - x >= dEspilon
    End Function

    Public Function dgroesser(ByVal x As Double, ByVal y As Double) As Boolean
        dgroesser = x - y >= dEspilon
    End Function

    Public Function dungleich(ByVal x As Double, ByVal y As Double) As Boolean
        dungleich = Abs(x - y) > dEspilon
    End Function

    '''<comment>
    ''' File Read the ResX-File
    ''' - Reads out the param of the resx file
    ''' - Only one stringtable is allowed in every resx file
    ''' </comment>
    Public Function strReadResX(ByVal key As String) As String
        Dim ResX As ResXResourceReader
        ' Chooses the resource file from the language code. An unlisted code leaves ResX as
        ' Nothing, so the GetEnumerator call below throws a NullReferenceException.
        Select Case language
            Case "deu"
                ResX = New ResXResourceReader(RESXdeu)
            Case "eng"
                ResX = New ResXResourceReader(RESXeng)
            Case "ita"
                ResX = New ResXResourceReader(RESXita)
            Case "fra"
                ResX = New ResXResourceReader(RESXfra)
            Case "spa"
                ResX = New ResXResourceReader(RESXspa)
            Case "hol"
                ResX = New ResXResourceReader(RESXhol)
            Case "ung"
                ResX = New ResXResourceReader(RESXung)
            Case "tch"
                ResX = New ResXResourceReader(RESXtch)
            Case "slk"
                ResX = New ResXResourceReader(RESXslk)
            Case "rus"
                ResX = New ResXResourceReader(RESXrus)
            Case "rum"
                ResX = New ResXResourceReader(RESXrum)
            Case "pol"
                ResX = New ResXResourceReader(RESXpol)
            Case "dan"
                ResX = New ResXResourceReader(RESXdan)
            Case "trk"
                ResX = New ResXResourceReader(RESXtrk)
            Case "bul"
                ResX = New ResXResourceReader(RESXbul)
            Case "hrv"
                ResX = New ResXResourceReader(RESXhrv)
            Case "grc"
                ResX = New ResXResourceReader(RESXgrc)
            Case "ser"
                ResX = New ResXResourceReader(RESXser)
            Case "mak"
                ResX = New ResXResourceReader(RESXmak)
            Case "prt"
                ResX = New ResXResourceReader(RESXprt)
            Case "ltu"
                ResX = New ResXResourceReader(RESXltu)
            Case "lva"
                ResX = New ResXResourceReader(RESXlva)
            Case "est"
                ResX = New ResXResourceReader(RESXest)
            Case "ukr"
                ResX = New ResXResourceReader(RESXukr)
            Case "svn"
                ResX = New ResXResourceReader(RESXsvn)
            Case "swe"
                ResX = New ResXResourceReader(RESXswe)
            Case "fin"
                ResX = New ResXResourceReader(RESXfin)
            Case "nor"
                ResX = New ResXResourceReader(RESXnor)
        End Select

        Dim enumerator As IDictionaryEnumerator = ResX.GetEnumerator
        Dim dictionary As DictionaryEntry
        Dim enum2 As IDictionaryEnumerator = ResX.GetEnumerator
        ' Returns the first entry whose key matches exactly and closes the reader on both exit
        ' paths. A missing key falls through and returns Nothing.
        Do While enum2.MoveNext
            dictionary = CType(enum2.Current, DictionaryEntry)
            If dictionary.Key.ToString = key Then
                ResX.Close()
                Return dictionary.Value.ToString
            End If

        Loop
        ResX.Close()
    End Function

    '''<comment>
    ''' File Read the ResX-File for PARAM
    ''' - Reads out the param of the resx file
    ''' - Only one stringtable is allowed in every resx file
    ''' </comment>
    Public Function ReadResX(ByVal key As String) As String
        ' Same scan as strReadResX, but always uses the configuration file and converts the value
        ' with CType instead of ToString.
        Dim ResX As New ResXResourceReader(RESXconfig)
        Dim enumerator As IDictionaryEnumerator = ResX.GetEnumerator
        Dim dictionary As DictionaryEntry
        Dim enum2 As IDictionaryEnumerator = ResX.GetEnumerator
        Do While enum2.MoveNext
            dictionary = CType(enum2.Current, DictionaryEntry)
            If dictionary.Key.ToString = key Then
                ResX.Close()
                Return CType(dictionary.Value, String)
            End If
        Loop
        ResX.Close()
    End Function

    '''<comment>
    ''' File Read the ResX-File for VBAR-links ie to define standart components
    ''' - Reads out the param of the resx file
    ''' - Format of resx-file: Name in VBAR > Link with path to vendorfiles dir in ../strPathToResources
    ''' - Only one stringtable is allowed in every resx file
    ''' </comment>
    Public Function ReadResLnk(ByVal key As String) As String
        ' Same lookup against the link file; a missing key returns Nothing.
        Dim ResX As New ResXResourceReader(RESXlink)
        Dim enumerator As IDictionaryEnumerator = ResX.GetEnumerator
        Dim dictionary As DictionaryEntry
        Dim enum2 As IDictionaryEnumerator = ResX.GetEnumerator
        Do While enum2.MoveNext
            dictionary = CType(enum2.Current, DictionaryEntry)
            If dictionary.Key.ToString = key Then
                ResX.Close()
                Return CType(dictionary.Value, String)
            End If

        Loop
        ResX.Close()
    End Function

    '''<comment>
    ''' Allgemeine Funktion zur Ermittlung der Existenz eines Verzeichnisses
    ''' </comment>
    Public Function ExistsDirectory(ByVal dir As String, Optional ByVal Extended As Boolean = False) As Boolean
        Dim di As DirectoryInfo
        ' Wraps the DirectoryInfo constructor's exceptions in ApplicationException with a context
        ' message. ArgumentNullException must be caught before ArgumentException because it
        ' derives from it.
        Try
            di = New DirectoryInfo(dir)
        Catch exArg As ArgumentNullException
            Throw New ApplicationException("ExistsDirectory: Übergabeparameter ist Nothing", exArg)
        Catch exArg As ArgumentException
            Throw New ApplicationException("ExistsDirectory: Übergabeparameter ist leer", exArg)
        Catch ex As Exception
            Throw New ApplicationException("ExistsDirectory: Generelle Ausnahme", ex)
        End Try
        ' Allgemeine Funktion zur Ermittlung der Existenz eines Verzeichnisses
        If di.Exists Then
            ExistsDirectory = True
        Else
            ExistsDirectory = False
        End If
        ' Es gab eine Ausnahme von diesem Prinzip!
        If Extended Then
            ' With Extended set, a positive Attributes value also counts as existing even when
            ' Exists is False. This read lies outside the Try, so any exception it raises
            ' propagates unwrapped.
            If di.Attributes > 0 Then
                ExistsDirectory = True
            End If
        End If
    End Function

End Class
