using System;
using System.IO;
using System.Xml;
using Dormebex.BeltaNo.Daten;
using Dormebex.BeltaNo.NEigenschaftenBase;
using Dormebex.Resource;
using Xunit;

namespace Dormebex.Tests
{
    public class EigenschaftenBaseTests : IDisposable
    {
        // A parameter table: one section with a length (shown in m, kept in mm) and a name.
        const string Config =
            "<configuration>" +
            "<Balken idname=\"Balken\" tvname=\"Balken\">" +
            "<add key=\"Laenge\" typ=\"double\" nvalue=\"Balken;Laenge\" multip=\"1000\" />" +
            "<add key=\"Name\" typ=\"string\" nvalue=\"Balken;Name\" dvalue=\"B1\" />" +
            "</Balken>" +
            "</configuration>";

        readonly string m_Dir = Path.Combine(Path.GetTempPath(), "DormebexTests_" + Guid.NewGuid().ToString("N"));

        public EigenschaftenBaseTests()
        {
            HostOff.Init();
            Directory.CreateDirectory(m_Dir);
        }

        public void Dispose()
        {
            Directory.Delete(m_Dir, true);
        }

        static ParameterTableIOVariable Table(string config, DatenListBG daten)
        {
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(config);
            // Keys missing from the table are shown as they are.
            NemStringTable strTable = new NemStringTable(typeof(EigenschaftenBase).Assembly, "StringTable");
            return new ParameterTableIOVariable(doc.SelectSingleNode("configuration").ChildNodes, doc, strTable, daten, 1);
        }

        [Fact]
        public void TableIsLoadedWithStoredValuesAndSavedBack()
        {
            // Anzahl is a count kept in halves: the stored 4 is shown and saved unscaled.
            string config = Config.Replace("</Balken>", "<add key=\"Anzahl\" typ=\"int\" nvalue=\"Balken;Anzahl\" multip=\"0.5\" /></Balken>");
            DatenListBG daten = new DatenListBG();
            XmlDocument attrs = new XmlDocument();
            attrs.LoadXml("<Laenge/>");
            daten.NeueData(new EinzelneDatenDefinitionBG("2.5", "Dokument;Balken;Laenge;", 0, attrs.DocumentElement.Attributes, "Laenge"));
            daten.NeueData(new EinzelneDatenDefinitionBG("4", "Dokument;Balken;Anzahl;", 0, attrs.DocumentElement.Attributes, "Anzahl"));

            EigenschaftenBase eb = new EigenschaftenBase();
            ParameterTableIOVariable table = Table(config, daten);
            eb.LoadPropertyGridInhaltAusXML(table);

            EigenschaftenBase.DynamicProperty laenge = (EigenschaftenBase.DynamicProperty)eb.GetAllPropertiesBase()["Laenge"];
            Assert.Equal(2500.0, laenge.GetValue(null));
            Assert.Equal("B1", eb.GetAllPropertiesBase()["Name"].GetValue(null));
            Assert.Equal(4, eb.GetAllPropertiesBase()["Anzahl"].GetValue(null));

            laenge.SetValue(null, 3000.0);
            string configFile = Path.Combine(m_Dir, "Balken.xml");
            File.WriteAllText(configFile, config);
            string dataFile = Path.Combine(m_Dir, "Position.xml");
            eb.SaveInhaltInXMLDatei(table, null, dataFile, configFile, 0);

            XmlDocument saved = new XmlDocument();
            saved.Load(dataFile);
            Assert.Equal("3", saved.SelectSingleNode("Dokument/Balken/Laenge").InnerText);
            Assert.Equal("B1", saved.SelectSingleNode("Dokument/Balken/Name").InnerText);
            Assert.Equal("4", saved.SelectSingleNode("Dokument/Balken/Anzahl").InnerText);
        }

        [Fact]
        public void UnknownDropDownMenuStopsTheLoad()
        {
            string config = Config.Replace("typ=\"string\"", "typ=\"DropMenu\" ddname=\"Profile\"");
            Exception ex = Assert.ThrowsAny<Exception>(() => new EigenschaftenBase().LoadPropertyGridInhaltAusXML(Table(config, new DatenListBG())));
            Assert.Equal("Das Auswahlmenü \"Profile\" ist nicht definiert.", ex.Message);
        }
    }
}
