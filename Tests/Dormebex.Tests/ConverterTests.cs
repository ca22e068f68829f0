using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.TypeConverters;
using Xunit;

namespace Dormebex.Tests
{
    public class Bar : DynamicTypeDescriptor
    {
        [PropertyDecPlaces(DecimalPlaces = 2)]
        public double Winkel { get; set; }

        /// <summary>A spacing in mm whose decimal places are those of millimetres.</summary>
        [PropertyDecPlaces(DecimalPlaces = 0)]
        public double Abstand { get; set; }
    }

    public class ConverterTests
    {
        public ConverterTests() { HostOff.Init(); }

        static RowContext WinkelContext()
        {
            Bar bar = new Bar();
            return new RowContext(bar, bar.GetProperties(new Attribute[0])["Winkel"]);
        }

        [Fact]
        public void AngleIsShownInGonAndTypedGonIsStoredInDegrees()
        {
            Converter_Angle gon = new Converter_Angle(3);
            RowContext ctx = WinkelContext();

            Assert.Equal("100.00", gon.ConvertTo(ctx, null, 90.0, typeof(string)));
            Assert.Equal(45.0, (double)gon.ConvertFrom(ctx, null, "50"), 9);
            // A unit typed after the number is cut off, a decimal comma is read.
            Assert.Equal(22.5, (double)gon.ConvertFrom(ctx, null, "25,0 gon"), 9);
            Assert.Equal(22.5, (double)gon.ConvertFrom(ctx, null, "25gon"), 9);
        }

        [Fact]
        public void AngleUnitOfTheHostIsDegreesWithoutHost()
        {
            Converter_Angle host = new Converter_Angle();
            Assert.Equal("90.00", host.ConvertTo(WinkelContext(), null, 90.0, typeof(string)));
        }

        [Fact]
        public void RadianRoundTrip()
        {
            Converter_Angle rad = new Converter_Angle(2);
            RowContext ctx = WinkelContext();
            Assert.Equal("3.14", rad.ConvertTo(ctx, null, 180.0, typeof(string)));
            Assert.Equal(90.0, (double)rad.ConvertFrom(ctx, null, (Math.PI / 2).ToString("R")), 9);
        }

        [Fact]
        public void LengthInMetresKeepsItsMillimetres()
        {
            Bar bar = new Bar();
            RowContext ctx = new RowContext(bar, bar.GetProperties(new Attribute[0])["Abstand"]);
            // The host's unit without a host is the metre.
            Assert.Equal("0.150", new Converter_Dimension().ConvertTo(ctx, null, 150.0, typeof(string)));
        }

        [Fact]
        public void WholeInchesAreReadAsShown()
        {
            Bar bar = new Bar();
            RowContext ctx = new RowContext(bar, bar.GetProperties(new Attribute[0])["Abstand"]);
            Converter_Dimension inch = new Converter_Dimension();
            inch.DimFactor = 25.4;
            Assert.Equal("3\"", inch.ConvertTo(ctx, null, 76.2, typeof(string)));
            Assert.Equal(76.2, (double)inch.ConvertFrom(ctx, null, "3\""), 9);
            inch.DimFactor = 304.8;
            Assert.Equal(685.8, (double)inch.ConvertFrom(ctx, null, "2' 3\""), 9);
        }

        [Fact]
        public void TextThatIsNoNumberIsRejected()
        {
            Assert.Throws<FormatException>(() => new Converter_Angle(1).ConvertFrom(WinkelContext(), null, "abc"));
        }
    }
}
