using System;
using Dormebex.PrefabConnection;
using Dormebex.PrefabConnection.PG_Data;
using Dormebex.Resource;
using Xunit;

namespace Palettes.Tests
{
    public class PrefabConnectionTests
    {
        public PrefabConnectionTests()
        {
            HostOff.Init();
            // As the palette's constructor does (SetLanguage).
            TalmeNex.PrefabConnection_StringTable = new NemStringTable(typeof(TalmeNex).Assembly, "NP_PrefabConnection_StringTable");
        }

        [Fact]
        public void TwoCanals_ShowTheSecondCanalsDistances()
        {
            PrefabConnection_Item_CB_1 item = new PrefabConnection_Data_CB_1_inner().PagesInput.PagesItem1;
            Assert.True(item.PropertyCommands["CanalDistanceToBeamEdge1"].Visible);
            item.CountOfCanals = eCountOfCanals.two;
            Assert.False(item.PropertyCommands["CanalDistanceToBeamEdge1"].Visible);
            Assert.True(item.PropertyCommands["CanalDistanceToBeamEdge3"].Visible);
            Assert.True(item.PropertyCommands["Tube"].Visible);
            item.CountOfCanals = eCountOfCanals.no;
            Assert.False(item.PropertyCommands["Tube"].Visible);
        }

        [Theory]
        [InlineData("BeamCutHeight", 100.0, null)]
        [InlineData("BeamCutHeight", 1200.0, "###Der Ausschnitt darf nicht höher als der Binder sein.")]
        [InlineData("HorizontalGapColumn_Beam", -5.0, "###Der Wert darf nicht negativ sein.")]
        [InlineData("SupportLength", 0.0, "###Der Wert muss größer als 0 sein.")]
        public void ColumnBeamValues_AreCheckedAsTheGridDoes(string property, double value, string message)
        {
            Assert.Equal(message, HostOff.Validate(new PrefabConnection_Data_CB_1_inner().PagesInput.PagesItem1, property, value));
        }

        [Fact]
        public void ColumnBeamValue_ThatIsNoDouble_IsRejected()
        {
            Assert.Equal("###value is not Double", HostOff.Validate(new PrefabConnection_Data_CB_1_inner().PagesInput.PagesItem1, "SupportLength", 500));
        }

        [Fact]
        public void CanalEdgeDistance_IsCheckedForOneCanalOnly()
        {
            PrefabConnection_Item_CB_4 item = new PrefabConnection_Data_CB_4().PagesItem;
            Assert.Equal("###Der Wert darf nicht negativ sein.", HostOff.Validate(item, "CanalDistanceToBeamEdge1", -1.0));
            item.CountOfCanals = eCountOfCanals.two;
            Assert.Null(HostOff.Validate(item, "CanalDistanceToBeamEdge1", -1.0));
        }

        [Fact]
        public void TwoCanals_StayCentredWhenTheAxisDistanceGrows_AndMayNotLeaveTheBeam()
        {
            // Beam width 300, canals 100 / 100 / 100; the axis distance set to 150, then checked for 290 and 310.
            foreach (object item in new object[] { new PrefabConnection_Data_CB_1_inner().PagesInput.PagesItem1,
                new PrefabConnection_Data_CB_2_inner().PagesInput.PagesItem1, new PrefabConnection_Data_CB_4().PagesItem })
            {
                Type type = item.GetType();
                type.GetProperty("CountOfCanals").SetValue(item, eCountOfCanals.two);
                type.GetProperty("CanalAxisDistance").SetValue(item, 150.0);
                Assert.Equal(new object[] { 75.0, 75.0 }, new[] { type.GetProperty("CanalDistanceToBeamEdge3").GetValue(item), type.GetProperty("CanalDistanceToBeamEdge4").GetValue(item) });
                Assert.Null(HostOff.Validate(item, "CanalAxisDistance", 290.0));
                Assert.Equal("###Der Wert passt nicht zu den übrigen Abmessungen.", HostOff.Validate(item, "CanalAxisDistance", 310.0));
            }
        }

        [Fact]
        public void ConnectionBarOverlap_MayNotPassTheCanalOverlap()
        {
            PrefabConnection_Pages_CF_CF pages = new PrefabConnection_Data_CF_CF().PagesInput;
            pages.SetTheGlobalTabPagesData(400.0, 300.0);
            Assert.Null(HostOff.Validate(pages.PagesItem2, "ConnectionBar_VertikalOverlap", 350.0));
            Assert.Equal("###Die Überdeckung der Anschlussstäbe darf nicht größer als die Kanalüberdeckung sein.",
                HostOff.Validate(pages.PagesItem2, "ConnectionBar_VertikalOverlap", 450.0));
        }
    }
}
