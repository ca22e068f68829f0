using Dormebex.KoFeRaster;
using Dormebex.KoFeRaster.PG_Data;
using Dormebex.Resource;
using Xunit;

namespace Palettes.Tests
{
    public class KoFeRasterTests
    {
        public KoFeRasterTests()
        {
            HostOff.Init();
            // As the palette's constructor does (SetLanguage).
            NP_KoFeRaster_UC.KoFeRaster_StringTable = new NemStringTable(typeof(NP_KoFeRaster_UC).Assembly, "NP_KoFeRaster_StringTable");
        }

        [Fact]
        public void FontWidth_FollowsHeightAndRatio_AndSetsTheRatio()
        {
            KoFeRaster_Item_Ax ax = new KoFeRaster_Item_Ax();
            ax.FontHeight = 6.0;
            ax.FontRatioHtoW = 2.0;
            Assert.Equal(3.0, ax.FontWidth);
            ax.FontHeight = 9.0;
            Assert.Equal(4.5, ax.FontWidth);
            ax.FontWidth = 1.5;
            Assert.Equal(6.0, ax.FontRatioHtoW);
        }

        [Theory]
        [InlineData("LabelingAngle", 360.0, null)]
        [InlineData("LabelingAngle", 400.0, "###Der Winkel muss zwischen -360° und 360° liegen.")]
        [InlineData("AxOverhang", -1.0, "###Der Wert darf nicht negativ sein.")]
        [InlineData("FontHeight", 0.0, "###Der Wert muss größer als 0 sein.")]
        [InlineData("FontRatioHtoW", 100.0, "###Das Verhältnis Höhe/Breite muss zwischen 0,1 und 99,9 liegen.")]
        [InlineData("FontAngle", 10.0, "###Der Schriftwinkel muss zwischen 20° und 90° liegen.")]
        public void AxisValues_AreCheckedAsTheGridDoes(string property, double value, string message)
        {
            Assert.Equal(message, HostOff.Validate(new KoFeRaster_Item_Ax(), property, value));
        }

        [Theory]
        [InlineData("RasterRegionNumber", 0, "###Die Anzahl muss mindestens 1 sein.")]
        [InlineData("RasterRegionNumber", 3, null)]
        public void RasterValues_AreCheckedAsTheGridDoes(string property, int value, string message)
        {
            Assert.Equal(message, HostOff.Validate(new KoFeRaster_Pages_Raster().PagesItem_X, property, value));
        }

        [Fact]
        public void AxisLineType_IsShownAgainWhenTheGridIsTurnedBackOn()
        {
            KoFeRaster_Item_Raster item = new KoFeRaster_Pages_Raster().PagesItem_X;
            item.RasterCreate = false;
            Assert.False(item.PropertyCommands["RasterAxLineType"].Visible);
            item.RasterCreate = true;
            Assert.True(item.PropertyCommands["RasterAxLineType"].Visible);
        }

        [Fact]
        public void IntegerValue_TypedBeforeTheListIsFilled_IsTaken()
        {
            Assert.Equal(5, new Dormebex.KoFeRaster.Converters.Converter_IntegerValue().ConvertFrom(null, System.Globalization.CultureInfo.InvariantCulture, "5"));
        }

        [Fact]
        public void LabelText_IsTakenOnlyWhenTheHostAcceptsIt()
        {
            KoFeRaster_Item_Ax ax = new KoFeRaster_Item_Ax();
            int changes = 0;
            ax.OnUpdateModifiedAx += (s, e) => changes++;
            ax.InputStrgIsCorrect += (s, e) => e.m_IsOK = e.m_InputString != "x";
            ax.LabelingStrg = "x";
            Assert.Equal("1", ax.LabelingStrg);
            ax.LabelingStrg = "7";
            Assert.Equal("7", ax.LabelingStrg);
            Assert.Equal(1, changes);
        }

        [Fact]
        public void LabellingAngle_IsReadInDegrees()
        {
            Assert.Equal(-45.5, new Dormebex.KoFeRaster.Converters.Converter_LabelingAngle().ConvertFrom(null, System.Globalization.CultureInfo.InvariantCulture, "-45,5"));
        }
    }
}
