Imports FM = Fassadenmodellierer.Fassadenmodellierer

Public Class StartTest
    <Fact>
    Public Sub StartBuildsTheDefaultFacade()
        Using f As FM = Start.Starte()
            Assert.Equal("deu", Wert(f, "language"))
            Assert.Equal("Pfosten-Riegel", f.ComboBoxVorlage.Text)
            Assert.True(f.CheckBoxVPR.Checked)
            Assert.Equal(4.0, f.FassadeDB.f.GroesseH)
            Assert.Equal(3.0, f.FassadeDB.f.GroesseV)
            Assert.Equal(12, f.FassadeDB.E.Count)
            Assert.Equal(4, f.FassadeDB.S.Count)
            Assert.Equal(3, f.FassadeDB.Z.Count)
        End Using
    End Sub
End Class
