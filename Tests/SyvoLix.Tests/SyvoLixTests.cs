using System;
using System.ComponentModel;
using Dormebex.Interfaces;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.SyvoLix.PG_Data;
using Xunit;

namespace SyvoLix.Tests
{
    // A reinforcement page as the palettes write one: cover, diameter, count and a leg length.
    public class Seite : BewBauteilDynamicTypeDescriptor
    {
        public Seite(EB eb) { m_KannSetzenErsetzen = eb; }
        [TypeConverter(typeof(BetondeckungConverter))] public double Deckung { get; set; } = 40;
        [TypeConverter(typeof(Converter_Diameter))] public double Durchmesser { get; set; } = 12;
        [TypeConverter(typeof(Converter_Diameter))] public double BuegelDurchmesser { get; set; } = 8;
        [TypeConverter(typeof(EisenanzahlConverter))] public uint Anzahl { get; set; } = 2;
        public PG_VerAnkLanR_Data Schenkel { get; set; } = new PG_VerAnkLanR_Data(12);
    }

    public class Bauteil : AllPG_Data
    {
        public Seite Seite { get; set; } = new Seite(EB.BewehSetzen | EB.EisenSetzen);
    }

    public class SyvoLixTests
    {
        static SyvoLixTests() { mallpl.InitialiseWithoutDormerio(); }

        [Fact]
        public void AnchorageLength_FollowsCoverHookAndLap()
        {
            // C30/37, B500B, Ø12: straight with 30 cover, hook with 40 cover, lap with 30 cover.
            var gerade = new PG_IngBauAnchoringLength_Data(12, 30, 0);
            var haken = new PG_IngBauAnchoringLength_Data(12, 40, 90) { AnchorageType = (int)eAnchorageType.Hook };
            var stoss = new PG_IngBauAnchoringLength_Data(12, 30, 0) { lb_typ = Val_LaengeTyp.UEBERGREIFUNG };
            Assert.Equal(333, gerade.calculate_length);
            Assert.Equal(333, gerade.length);
            Assert.Equal(286, haken.calculate_length);
            Assert.Equal(499, stoss.calculate_length);

            // A typed length stays when an input changes; an untouched one follows.
            gerade.length = 500;
            gerade.Durchmesser = 16;
            Assert.True(gerade.LengthIsModify);
            Assert.Equal(500, gerade.length);
            var folgt = new PG_IngBauAnchoringLength_Data(12, 30, 0) { Durchmesser = 16 };
            Assert.Equal(497, folgt.length);
        }

        [Fact]
        public void BendingShape_HookLengthFromTheNormWhenTheHookIsOn()
        {
            PG_Bending_Data b = new PG_Bending_Data();
            PropertyDescriptor hook = TypeDescriptor.GetProperties(b)["Hathaken"];
            hook.SetValue(b, true);
            // 6 mm (the catalogue's first), 135 degrees: mandrel 4 ds, bend on the axis, 10 ds end.
            Assert.Equal(Math.Ceiling(15.0 * 135.0 * Math.PI / 180.0 + 60.0), b.Hakenlaenge);
            hook.SetValue(b, false);
            Assert.Equal(0.0, b.Hakenlaenge);
        }

        [Fact]
        public void AnchorageLength_ZeroWithoutDiameterOrKnownGrade()
        {
            Assert.Equal(0, new PG_IngBauAnchoringLength_Data(0, 30, 0).calculate_length);
            var a = new PG_IngBauAnchoringLength_Data(12, 30, 0) { Betonguete = 99 };
            Assert.Equal(0, a.calculate_length);
        }

        [Fact]
        public void GlobalSet_CarriedIntoPages_SkipsWhatThePageCannotTake()
        {
            var bauteil = new Bauteil();
            double schenkel = bauteil.Seite.Schenkel.lb_value;
            var data = new PG_GlobalSetzen_Data(bauteil.KannSetzenErsetzen)
            { Betondeckung = 25, Durchmesser = 16, Eisenanzahl = 5, Schenkellange = 777 };
            bauteil.SetDataByGlobalData(data);
            Assert.Equal(25, bauteil.Seite.Deckung);
            Assert.Equal(16, bauteil.Seite.Durchmesser);
            Assert.Equal(16, bauteil.Seite.BuegelDurchmesser);
            Assert.Equal(5u, bauteil.Seite.Anzahl);
            Assert.Equal(schenkel, bauteil.Seite.Schenkel.lb_value); // no BuegelSetzen: read-only
        }

        [Fact]
        public void GlobalReplace_ChangesOnlyTheOldValue()
        {
            var seite = new Seite(EB.BuegelSetzen);
            var data = new PG_GlobalErsetzen_Data(EB.BuegelSetzen) { DurchmesserAlt = 8, DurchmesserNeu = 10, SchenkellangeAlt = seite.Schenkel.lb_value, SchenkellangeNeu = 600, BetondeckungAlt = 40, BetondeckungNeu = 20 };
            seite.ReplaceDataByGlobalData(data);
            Assert.Equal(10, seite.BuegelDurchmesser);
            Assert.Equal(12, seite.Durchmesser);
            Assert.Equal(600, seite.Schenkel.lb_value);
            Assert.Equal(40, seite.Deckung); // cover is no stirrup value
        }

        [Fact]
        public void Converters_RoundTripAndRefuseInvalidInput()
        {
            var d = new Converter_Diameter();
            Assert.Equal(12.0, d.ConvertFrom(d.ConvertToString(12.0)));
            Assert.Throws<ArgumentException>(() => d.ConvertFrom("13"));
            Assert.Throws<ArgumentException>(() => d.ConvertFrom("abc"));

            var o = new Converter_Ober_Typ();
            Assert.Equal("Geschossoberkante", o.ConvertToString(Dormebex.SyvoLix.Converters.Ober_Typs.Geschossoberkante));
            Assert.Equal(Dormebex.SyvoLix.Converters.Ober_Typs.OberBauteil, o.ConvertFrom(o.ConvertToString(Dormebex.SyvoLix.Converters.Ober_Typs.OberBauteil)));

            var b = new Converter_IngBauBetonGuete();
            Assert.Equal(4, b.ConvertFrom(b.ConvertToString(4)));
            Assert.Throws<ArgumentException>(() => b.ConvertFrom("C99/100"));
            Assert.Throws<ArgumentException>(() => new EisenanzahlConverter().ConvertFrom("-1"));
        }
    }
}
