' Stand-in for the CAD host's AllplService (NALLCOMSERVERLib): runs the command that the program hands
' to the host's NOI XML server wrapper (Parameter(3), quoted arguments). Its drawing is a file, a NOI
' document of the placed macros: the file named by the environment variable DORMERIO_DRAWING, else
' drawing.xml in the active project's folder.
'   'import','<folder>','<file>'        adds the placements and macros of a NOI XML file to the drawing
'   'export','','','<file>',...          writes the selected placement, with the drawing's macros, as NOI XML
'   'points','<file>',<prompts>          writes the three points the user picks, one "x y z" a line
' The selected placement is the one numbered DORMERIO_SELECT (1 = first of the drawing), else the last.
' Picked points come from the file named by DORMERIO_POINTS, else they are the corners of the selected
' placement (its matrix applied to (0,0,0), (1000,0,0), (1000,0,1000)).
Imports System.Globalization

Namespace NALLCOMSERVERLib
    Public Class AllplService
        Public Property Name As String
        Public Property Parameter As String()

        Private Shared ReadOnly Noi As XNamespace = "NOISchema.xsd"
        Private Const Kopf As String = "<?xml version=""1.0"" encoding=""UTF-16""?>" & vbCrLf &
            "<noi:DOCUMENT xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:noi=""NOISchema.xsd"" xmlns=""NOISchema.xsd"" xsi:schemaLocation=""NOISchema.xsd NOISchema.xsd"">"

        Public Sub Execute()
            Dim args() As String = Parameter(3).Trim().Trim("'"c).Split(New String() {"','"}, StringSplitOptions.None)
            Select Case args(0)
                Case "import" : Import(Pfad(args(1) & args(2)))
                Case "export" : Export(Pfad(args(3)))
                Case "points" : Points(Pfad(args(1)))
                Case Else : Throw New NotSupportedException("host command " & args(0))
            End Select
        End Sub

        ''' <summary>The drawing file of the stand-in host.</summary>
        Public Shared Function Drawing() As String
            Dim f As String = Environment.GetEnvironmentVariable("DORMERIO_DRAWING")
            If String.IsNullOrEmpty(f) Then f = Pfad(New AllplApplication().ActiveProject.Path & "drawing.xml")
            Return f
        End Function

        Private Shared Function Lade(ByVal file As String) As XDocument
            Return XDocument.Parse(IO.File.ReadAllText(file))
        End Function

        Private Shared Function Teile(ByVal d As XDocument, ByVal name As String) As List(Of XElement)
            Return d.Root.Element(Noi + "MODEL_SECTION").Elements(Noi + name).ToList()
        End Function

        Private Sub Import(ByVal file As String)
            Dim neu As XDocument = Lade(file)
            Dim zeichnung As XDocument
            If IO.File.Exists(Drawing()) Then
                zeichnung = Lade(Drawing())
            Else
                zeichnung = New XDocument(New XElement(Noi + "DOCUMENT", New XElement(Noi + "MODEL_SECTION")))
            End If
            Dim section As XElement = zeichnung.Root.Element(Noi + "MODEL_SECTION")
            Dim macros As List(Of String) = Teile(zeichnung, "BASIS_MACRO").Select(Function(m) MacroName(m)).ToList()
            For Each m As XElement In Teile(neu, "BASIS_MACRO").Where(Function(x) Not macros.Contains(MacroName(x)))
                section.Add(m)
            Next
            section.Add(Teile(neu, "BASIS_MACROPLACEMENT"))
            zeichnung.Save(Drawing())
        End Sub

        Private Shared Function MacroName(ByVal m As XElement) As String
            Return CStr(m.Element(Noi + "BASIS_MACRO_STYLE").Attribute("name"))
        End Function

        ''' <summary>The selected placement of the drawing.</summary>
        Private Shared Function Auswahl() As XElement
            Dim placements As List(Of XElement) = Teile(Lade(Drawing()), "BASIS_MACROPLACEMENT")
            Dim nr As String = Environment.GetEnvironmentVariable("DORMERIO_SELECT")
            If String.IsNullOrEmpty(nr) Then Return placements.Last()
            Return placements(CInt(nr) - 1)
        End Function

        Private Sub Export(ByVal file As String)
            Dim text As New Text.StringBuilder(Kopf & vbCrLf & "<noi:VERSION info_1=""2006"" info_2=""2006.0"" info_3="""" />" & vbCrLf & "<noi:MODEL_SECTION>" & vbCrLf)
            For Each e As XElement In Teile(Lade(Drawing()), "BASIS_MACRO").Concat({Auswahl()})
                Dim c As New XElement(e)
                c.SetAttributeValue(XNamespace.Xmlns + "noi", Noi.NamespaceName)
                text.AppendLine(c.ToString().Replace(" xmlns:noi=""NOISchema.xsd""", ""))
            Next
            text.Append("</noi:MODEL_SECTION>" & vbCrLf & "</noi:DOCUMENT>" & vbCrLf)
            IO.File.WriteAllText(file, text.ToString())
        End Sub

        Private Sub Points(ByVal file As String)
            Dim quelle As String = Environment.GetEnvironmentVariable("DORMERIO_POINTS")
            If Not String.IsNullOrEmpty(quelle) Then
                IO.File.Copy(Pfad(quelle), file, True)
                Return
            End If
            Dim m As XElement = Auswahl().Element(Noi + "BASIS_MACROPLACEMENT_STYLE").Element(Noi + "GEO_MATRIX_4X4")
            Dim a(3, 3) As Double
            For i As Integer = 0 To 3
                For j As Integer = 0 To 3
                    a(i, j) = Double.Parse(m.Attribute("m" & (i + 1) & (j + 1)).Value, CultureInfo.InvariantCulture)
                Next
            Next
            Dim zeilen As New List(Of String)
            For Each p As Double() In {New Double() {0, 0, 0}, New Double() {1000, 0, 0}, New Double() {1000, 0, 1000}}
                zeilen.Add(String.Join(" ", Enumerable.Range(0, 3).Select(Function(i) (a(i, 0) * p(0) + a(i, 1) * p(1) + a(i, 2) * p(2) + a(i, 3)).ToString("R", CultureInfo.InvariantCulture))))
            Next
            IO.File.WriteAllLines(file, zeilen)
        End Sub

        ''' <summary>
        ''' A path as the program writes it (backslashes, maybe lowercased, maybe relative) found on this
        ''' system: each existing part is matched without regard to case, as the host's file system would.
        ''' </summary>
        Public Shared Function Pfad(ByVal p As String) As String
            Dim teile() As String = p.Replace("\"c, "/"c).Split("/"c)
            Dim ort As String = If(p.StartsWith("/") OrElse p.StartsWith("\"), "/", Directory.GetCurrentDirectory())
            For Each t As String In teile.Where(Function(x) x <> "")
                Dim kandidat As String = Path.Combine(ort, t)
                If t <> "." AndAlso t <> ".." AndAlso Directory.Exists(ort) AndAlso Not File.Exists(kandidat) AndAlso Not Directory.Exists(kandidat) Then
                    Dim treffer As String = Directory.GetFileSystemEntries(ort).FirstOrDefault(Function(x) String.Equals(Path.GetFileName(x), t, StringComparison.OrdinalIgnoreCase))
                    If treffer IsNot Nothing Then kandidat = treffer
                End If
                ort = Path.GetFullPath(kandidat)
            Next
            Return ort
        End Function
    End Class
End Namespace
