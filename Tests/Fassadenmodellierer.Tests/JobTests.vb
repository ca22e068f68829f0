' One test a job of the facade modeller, each started behind the licence check (Start.vb).
' The stand-in host's drawing is a fresh file for every test.
Imports FM = Fassadenmodellierer.Fassadenmodellierer

Public Class JobTests
    Implements IDisposable

    Private ReadOnly ordner As String = Path.Combine(Path.GetTempPath(), "fm-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(ordner)
        Environment.SetEnvironmentVariable("DORMERIO_DRAWING", Path.Combine(ordner, "drawing.xml"))
        Environment.SetEnvironmentVariable("DORMERIO_POINTS", Nothing)
        Environment.SetEnvironmentVariable("DORMERIO_SELECT", Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(ordner, True)
    End Sub

    Private Function Zeichnung() As XDocument
        Return XDocument.Load(Path.Combine(ordner, "drawing.xml"))
    End Function

    ''' <summary>The facade width typed in and applied, in the facade mode.</summary>
    Private Sub SetzeBreite(ByVal f As FM, ByVal breite As String)
        f.TextBoxEGroesseH.Text = breite
        Klicke(f, "ButtonApply_Click")
    End Sub

    <Fact>
    Public Sub NewOpenSaveAndPicture()
        Using f As FM = Start.Starte()
            Dim fas As String = Path.Combine(ordner, "a.fas")
            SetzeBreite(f, "6")
            f.speichereFassade(fas)
            Klicke(f, "ButtonResetFassade_Click")
            Assert.Equal(4.0, f.FassadeDB.f.GroesseH)
            f.ladeFassade(fas)
            Assert.Equal(6.0, f.FassadeDB.f.GroesseH)
            Assert.Equal(12, f.FassadeDB.E.Count)
            Dim bild As PictureBox = Wert(f, "PictureBox1")
            bild.Image.Save(Path.Combine(ordner, "a.png"), Drawing.Imaging.ImageFormat.Png)
            Assert.True(New FileInfo(Path.Combine(ordner, "a.png")).Length > 0)
            Dim fremd As String = Path.Combine(ordner, "b.fas")
            File.WriteAllText(fremd, "keine Fassade")
            Using Antworte(DialogResult.OK)
                f.ladeFassade(fremd)
            End Using
            Klicke(f, "MenuItemSave1_Click")
            Assert.Equal("keine Fassade", File.ReadAllText(fremd))
            Using Antworte(DialogResult.Yes)
                Klicke(f, "MenuItemNeu_Click")
            End Using
            Assert.Equal(4.0, f.FassadeDB.f.GroesseH)
        End Using
    End Sub

    ''' <summary>Answers the message box that the next step shows.</summary>
    Private Function Antworte(ByVal antwort As DialogResult) As Timer
        Dim t As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler t.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(b) TypeOf b IsNot FM).ToList().ForEach(Sub(b) b.DialogResult = antwort)
        Return t
    End Function

    <Fact>
    Public Sub EditApplyUndoCriticalAndStatistics()
        Using f As FM = Start.Starte()
            SetzeBreite(f, "40")
            Assert.Equal(10.0, f.FassadeDB.E(0).GroesseH)
            Klicke(f, "ButtonShowCritical_Click")
            Assert.Equal(12, f.drwAktElements.Count)
            Klicke(f, "ButtonRueckgaengig_Click")
            Assert.Equal(1.0, f.FassadeDB.E(0).GroesseH)
            CType(Wert(f, "RadioButtonZeile"), RadioButton).Checked = True
            Klicke(f, "RadioButtonZeile_Click")
            Assert.Equal(4, f.drwAktElements.Count)
            Dim oben = f.drwDB(f.drwDB.Count - 1)
            Rufe(f, "PictureBox1_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Left, 1, (oben.Pkt(0).x + oben.Pkt(2).x) \ 2, (oben.Pkt(0).y + oben.Pkt(2).y) \ 2, 0))
            Dim zeile As String = String.Join(",", f.drwAktElements.Cast(Of Object))
            Rufe(f, "PictureBox1_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
            Assert.Equal(zeile, String.Join(",", f.drwAktElements.Cast(Of Object)))
            Klicke(f, "ButtonTextAnzeige_Click")
            Assert.Contains("E_GL", f.RichTextBox1.Text)
            Assert.Contains("PositionH : ", f.RichTextBox1.Text)
            Assert.True(f.ListViewFelder.Items.Count > 0)
        End Using
    End Sub

    <Fact>
    Public Sub TemplateChosenAndReadFromXml()
        Using f As FM = Start.Starte()
            Assert.StartsWith("Pfosten-Riegel-Fassade", f.LabelDescription.Text)
            Assert.NotNull(f.LabelFTPPreview.Image)
            Assert.True(f.CheckBoxVDS.Checked)
            Assert.False(f.CheckBoxHFU.Enabled)
            Dim xml As String = Pfad(f.RESFolder & "ftp\" & f.TextBoxVorlage.Text & ".xml")
            ' each macro draws a polyline of two points
            File.WriteAllText(xml, File.ReadAllText(Pfad(f.RESFolder & "ftp\deu\Pfosten-Riegel.ftp")).Replace("</noi:BASIS_MACRO_STYLE>", "</noi:BASIS_MACRO_STYLE><noi:BASIS_OWNED_MACRO_SLIDES><noi:BASIS_MACROSLIDE><noi:OBJECTS><noi:BASIS_POLYLINE2D><noi:GEOMETRY><noi:GEO_POLYLINE2D><noi:GEO_POINT_LIST_2D><noi:GEO_POINT x=""0"" y=""0"" /><noi:GEO_POINT x=""50"" y=""0"" /></noi:GEO_POINT_LIST_2D></noi:GEO_POLYLINE2D></noi:GEOMETRY></noi:BASIS_POLYLINE2D></noi:OBJECTS></noi:BASIS_MACROSLIDE></noi:BASIS_OWNED_MACRO_SLIDES>"))
            Try
                Klicke(f, "ButtonreadNOIXML_Click")
            Finally
                File.Delete(xml)
            End Try
            Assert.True(f.CheckBoxHDS.Checked)
            Assert.Equal("F_GL", f.NOI_DB.NOI_MODEL_SECTION.NOI_BASIS_MACROPLACEMENT(0).NOI_BASIS_MACROPLACEMENT_STYLE.name)
            Rufe(f, "schreibeNOIXML", "p.xml", ordner & Path.DirectorySeparatorChar)
            Assert.Equal(6, XDocument.Load(Path.Combine(ordner, "p.xml")).Descendants().Where(Function(p) p.Name.LocalName = "NOI_GEO_POINT" AndAlso p.Attribute("x").Value = "50").Count())
        End Using
    End Sub

    <Fact>
    Public Sub ConfigSaveLoadReset()
        Using f As FM = Start.Starte()
            Dim fcg As String = Path.Combine(ordner, "a.fcg")
            Setze(f, "HPRmin", 0.5)
            f.speichereConfig(fcg)
            Klicke(f, "ButtonResetConfig_Click")
            Assert.Equal(0.1, Wert(f, "HPRmin"))
            f.ladeConfig(fcg)
            Assert.Equal(0.5, Wert(f, "HPRmin"))
            Assert.Equal("0.50", f.TextBoxHPRmin.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OkCreatesTheFacadeInCad()
        Using f As FM = Start.Starte()
            Klicke(f, "ButtonOK_Click")
            Dim placements = Zeichnung().Descendants().Where(Function(e) e.Name.LocalName = "BASIS_MACROPLACEMENT_STYLE").Select(Function(e) e.Attribute("name").Value).ToList()
            Assert.Equal("F_GL", placements.Last())
            Assert.Equal(12, placements.Where(Function(n) n = "E_GL").Count())
            Assert.Equal(16, placements.Where(Function(n) n = "H_PR").Count())
            Dim attr611 As String = String.Concat(Zeichnung().Descendants().Where(Function(e) e.Name.LocalName = "STRING").Select(Function(e) e.Attribute("value").Value))
            Assert.Contains("<Fassade", attr611)
            Assert.True(f.IsDisposed)
        End Using
        Using f As FM = Start.Starte()
            Setze(f, "EnableDragDrop", True)
            Klicke(f, "ButtonCreate_Click")
            Assert.Equal(1, f.LBFiles.Items.Count)
            Assert.True(File.Exists(Pfad(f.LBFiles.Items(0).ToString())))
        End Using
    End Sub

    <Fact>
    Public Sub PickAndTakePosition()
        Dim punkte As String = Path.Combine(ordner, "punkte.txt")
        File.WriteAllLines(punkte, {"1000 2000 0", "1000 7000 0", "1000 7000 3500"})
        Environment.SetEnvironmentVariable("DORMERIO_POINTS", punkte)
        Using f As FM = Start.Starte()
            Klicke(f, "ButtonFGroessePick_Click")
            Assert.Equal(5.0, f.FassadeDB.f.GroesseH, 6)
            Assert.Equal(3.5, f.FassadeDB.f.GroesseV, 6)
            Assert.Equal(1000.0, f.GlobalMatrix(0, 3), 6)
            Assert.Equal(2000.0, f.GlobalMatrix(1, 3), 6)
            Assert.Equal(5.0, f.GlobalMatrix(1, 0), 6)
            Dim lsRet As Boolean = True
            f.createFassade(lsRet)
            Assert.False(lsRet)
        End Using
        Environment.SetEnvironmentVariable("DORMERIO_POINTS", Nothing)
        Using f As FM = Start.Starte()
            Klicke(f, "ButtonFGroesseUebernehmen_Click")
            Assert.Equal(5.0, f.FassadeDB.f.GroesseH, 6)
            Assert.Equal(3.5, f.FassadeDB.f.GroesseV, 6)
            Assert.Equal(2000.0, f.GlobalMatrix(1, 3), 6)
        End Using
    End Sub

    ''' <summary>The fields: corner, width and height of each.</summary>
    Private Function Felder(ByVal f As FM) As String
        Return String.Join(";", f.FassadeDB.E.Cast(Of Object).Select(Function(e) e.Pkt(0).x & "/" & e.Pkt(0).y & ":" & e.GroesseH & "x" & e.GroesseV & e.ElementTyp))
    End Function

    <Fact>
    Public Sub ReadAndReconstructFromCad()
        Using f As FM = Start.Starte()
            CType(Wert(f, "RadioButtonSpalte"), RadioButton).Checked = True
            Klicke(f, "RadioButtonSpalte_Click")
            SetzeBreite(f, "2")
            Dim vorher As String = Felder(f)
            Assert.Equal(9, f.FassadeDB.E.Count)
            f.createFassade(False)
            Klicke(f, "ButtonResetFassade_Click")
            Klicke(f, "ButtonRekonstrAusAttr_Click")
            Assert.Equal(vorher, Felder(f))
            CType(Wert(f, "RadioButtonFassade"), RadioButton).Checked = True
            Klicke(f, "RadioButtonFassade_Click")
            Klicke(f, "ButtonResetFassade_Click")
            Assert.NotEqual(vorher, Felder(f))
            Klicke(f, "ButtonEinlesenausCAD_Click")
            Assert.Equal(vorher, Felder(f))
        End Using
    End Sub

    <Fact>
    Public Sub HostTestButtons()
        Using f As FM = Start.Starte()
            Dim xml As String = Pfad(f.TMPFolder & "xml\" & f.TextBoxVorlage.Text & ".xml")
            File.Copy(Pfad(f.RESFolder & "ftp\deu\Pfosten-Riegel.ftp"), xml, True)
            Klicke(f, "ButtonTest_Click")
            Klicke(f, "Buttontest2_Click")
            Dim test As String = File.ReadAllText(Pfad(f.TMPFolder & "xml\test.xml"))
            Assert.Contains("<noi:BASIS_MACROPLACEMENT_STYLE name=""F_GL""", test)
            Assert.Contains("name=""H_DS""", test)
        End Using
    End Sub

    ''' <summary>A field grown over its neighbour and merged the same way in one apply.</summary>
    Private Sub WachseUndVerbinde(ByVal f As FM, ByVal feld As Integer, ByVal richtung As String)
        f.drwAktElements.Clear()
        f.drwAktElements.Add(feld)
        CType(Wert(f, "RadioButtonFeld"), RadioButton).Checked = True
        Klicke(f, "RadioButtonFeld_Click")
        f.TextBoxEGroesseV.Text = "2"
        CType(Wert(f, richtung), RadioButton).Checked = True
        Klicke(f, "ButtonApply_Click")
    End Sub

    <Fact>
    Public Sub GrowOverNeighbourAndMerge()
        Using f As FM = Start.Starte()
            WachseUndVerbinde(f, 1, "RadioButtonEVerbV1")
            WachseUndVerbinde(f, 9, "RadioButtonEVerbV2")
            Assert.Equal("0/0:1x1E_GL;1/0:1x3E_GL;2/0:1x1E_GL;3/0:1x3E_GL;0/1:1x1E_GL;2/1:1x1E_GL;0/2:1x1E_GL;2/2:1x1E_GL", Felder(f))
        End Using
    End Sub

    <Fact>
    Public Sub FacadePositionAndMiddleDivision()
        Using f As FM = Start.Starte()
            f.NumericUpDownEPositionV.Value = 2
            f.NumericUpDownETeilungV.Value = 4
            Klicke(f, "ButtonApply_Click")
            Assert.Equal(2, f.FassadeDB.f.PositionV)
            ' M: the rest (0.6, halved to 0.3) stands at both edges.
            f.TextBoxTeilungRestV.Text = "0.6"
            f.RadioButtonVTeilungM.Checked = True
            f.TextBoxEGroesseV.Text = "6"
            Assert.Equal(1.35, CDbl(f.TextBoxTeilungsGroesseV.Text), 6)
            f.TextBoxTeilungRestH.Text = "0.6"
            f.RadioButtonHTeilungM.Checked = True
            f.TextBoxEGroesseH.Text = "6"
            Assert.Equal(1.35, CDbl(f.TextBoxTeilungsGroesseH.Text), 6)
        End Using
    End Sub

    <Fact>
    Public Sub ColumnDivisionKeptByOpenBorder()
        Using f As FM = Start.Starte()
            f.RadioButtonFeld.Checked = True
            Klicke(f, "RadioButtonFeld_Click")
            f.NumericUpDownEPositionV.Value = 1
            f.CheckBoxER.Checked = False
            Klicke(f, "ButtonApply_Click")
            CType(Wert(f, "RadioButtonSpalte"), RadioButton).Checked = True
            Klicke(f, "RadioButtonSpalte_Click")
            f.NumericUpDownETeilungV.Value = 5
            Klicke(f, "ButtonApply_Click")
            Assert.Equal(12, f.FassadeDB.E.Count)
        End Using
    End Sub

    <Fact>
    Public Sub RowGoneOnUndoOrApply()
        Using f As FM = Start.Starte()
            f.NumericUpDownETeilungV.Value = 4
            Klicke(f, "ButtonApply_Click")
            CType(Wert(f, "RadioButtonZeile"), RadioButton).Checked = True
            Klicke(f, "RadioButtonZeile_Click")
            f.NumericUpDownEPositionV.Value = 3
            Klicke(f, "ButtonRueckgaengig_Click")
            Assert.Equal(3, f.FassadeDB.Z.Count)
            ' The top row grows over the whole row below it, which is removed.
            f.TextBoxEGroesseV.Text = "2"
            Klicke(f, "ButtonApply_Click")
            Assert.Equal(2, f.FassadeDB.Z.Count)
            Assert.Equal(4, f.drwAktElements.Count)
        End Using
    End Sub
End Class
