using System.ComponentModel;
using System.IO;
using System.Xml.Serialization;
using Dormebex.Masslinie;
using Dormebex.Masslinie.PG_Data;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.Masslinie.UserControls;
using Xunit;

namespace Palettes.Tests
{
    public class MasslinieTests
    {
        public MasslinieTests()
        {
            HostOff.Init();
        }

        [Theory]
        [InlineData("Masslinientyp_B", typeof(MasslinieAB), typeof(VerlegetextABD))]
        [InlineData("Masslinientyp_C", typeof(MasslinieC), typeof(VerlegetextC))]
        [InlineData("Masslinientyp_D", typeof(MasslinieD), typeof(VerlegetextABD))]
        [InlineData("Masslinientyp_E", typeof(MasslinieE), typeof(VerlegetextE))]
        [InlineData("unbekannt", typeof(MasslinieAB), typeof(VerlegetextABD))]
        public void EachType_GetsItsSettingsAndLayingText(string type, System.Type masslinie, System.Type verlegetext)
        {
            Masslinie_Data data = new Masslinie_Data(type);
            Assert.IsType(masslinie, data.PagesInput.MasslinieInput);
            Assert.IsType(verlegetext, data.PagesInput.VerlegetextInput);
        }

        [Fact]
        public void Converters_ShowTheStringTableTexts()
        {
            Assert.Equal("am Anfang", new Converter_Place().ConvertToString(Places.Head));
            Assert.Equal("links oben", new Converter_Positions().ConvertToString(Positions.LeftUp));
            Assert.Equal(TextPointers1.Auto3, new Converter_TextPointer1().ConvertFromString("automatisch, 3 Punkte"));
        }

        [Fact]
        public void PlaceDropDown_SelectsTheRowOfItsValue()
        {
            PlaceCtrl ctrl = new PlaceCtrl();
            ctrl.Place = Places.Tail;
            Assert.Equal(3, ctrl.ListView.SmallImageList.Images.Count);
            Assert.True(ctrl.ListView.Items[2].Selected);
            Assert.False(ctrl.ListView.Items[1].Selected);
            Assert.Equal("am Ende", ctrl.ListView.Items[2].Text);
            ShowSymbolCtrl symbols = new ShowSymbolCtrl();
            symbols.ShowSymbol = ShowSymbols.ShowSymbol_E;
            Assert.True(symbols.ListView.Items[4].Selected);
            Assert.Equal("Zeigerendsymbol E", symbols.ListView.Items[4].Text);
        }

        [Fact]
        public void SettingsOfTypeD_AreStoredAndReadBackAsTheirBaseClass()
        {
            Masslinie_Data data = new Masslinie_Data("Masslinientyp_D");
            MasslinieD d = (MasslinieD)data.PagesInput.MasslinieInput;
            d.Transportpunkt = Positions.LeftUp;
            d.AbstandDx = 1.25;
            d.Fixieren = true;
            XmlSerializer xml = new XmlSerializer(typeof(MasslinieBase));
            StringWriter text = new StringWriter();
            xml.Serialize(text, d);
            MasslinieD read = Assert.IsType<MasslinieD>(xml.Deserialize(new StringReader(text.ToString())));
            Assert.Equal(Positions.LeftUp, read.Transportpunkt);
            Assert.Equal(1.25, read.AbstandDx);
            Assert.True(read.Fixieren);
        }
    }
}
