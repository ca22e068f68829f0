using System;
using System.Globalization;
using System.Threading;
using Dormebex.NBase.NKonverter;
using Xunit;

namespace Dormebex.NBase.Tests
{
	public class NKonverterTests
	{
		private static void InCulture(string name, Action action)
		{
			CultureInfo old = Thread.CurrentThread.CurrentCulture;
			Thread.CurrentThread.CurrentCulture = new CultureInfo(name);
			try { action(); }
			finally { Thread.CurrentThread.CurrentCulture = old; }
		}

		[Fact]
		public void DoubleStelleUmrandung_FixedWholeOrTrimmedPlaces()
		{
			InCulture("en-US", () =>
			{
				Assert.Equal("2.50", NBaseKonverter.DoubleStelleUmrandung(2.5, 2));
				Assert.Equal("3", NBaseKonverter.DoubleStelleUmrandung(2.5, 0));
				Assert.Equal("1.2346", NBaseKonverter.DoubleStelleUmrandung(1.23456, 4));
				Assert.Equal("2.5", NBaseKonverter.DoubleStelleUmrandung(2.5, -5));
				Assert.Equal("0", NBaseKonverter.DoubleStelleUmrandung(-0.0001, -2));
			});
			InCulture("de-DE", () => Assert.Equal("2,50", NBaseKonverter.DoubleStelleUmrandung(2.5, 2)));
		}

		[Fact]
		public void DoubleString_ReadsPointOrCommaInAnyCulture()
		{
			InCulture("de-DE", () =>
			{
				Assert.Equal("2,5", NBaseKonverter.DoubleStringToString(" 2.5 "));
				Assert.Equal(2.5, NBaseKonverter.DoubleStringToDouble("2.5"));
				Assert.Equal(2.5, NBaseKonverter.DoubleStringToDouble("2,5"));
			});
			InCulture("en-US", () =>
			{
				Assert.Equal(-0.25, NBaseKonverter.doubleStringToDouble("-0,25"));
				Assert.Throws<FormatException>(() => NBaseKonverter.DoubleStringToDouble("abc"));
				Assert.Throws<FormatException>(() => NBaseKonverter.DoubleStringToDouble(""));
			});
		}

		[Fact]
		public void Fint16_RoundsTextToInt16Range()
		{
			InCulture("de-DE", () =>
			{
				Fint16 conv = new Fint16();
				Assert.Equal(12, conv.ConvertFrom("12,4"));
				Assert.Equal(-3, conv.ConvertFrom("-3.1"));
				Assert.Throws<OverflowException>(() => conv.ConvertFrom("40000"));
				Assert.Throws<FormatException>(() => conv.ConvertFrom("zwölf"));
			});
		}
	}
}
