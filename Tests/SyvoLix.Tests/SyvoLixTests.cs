using System;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.Interfaces;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Descriptor;
using Dormebex.SyvoLix.Forms;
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
        public void BendingShapeDialog_OpensOnTheTypeHandedInAndOkReturnsIt()
        {
            // As the host opens it (DormerioHost BendingDefDlg 3 haken) at its first start: no layout
            // kept, so it covers its owner's window; modal.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(NemAll_Reg.NSYST_GetResRegBaseStr() + @"\IxsaVex\BendingDef", false);
            using (Form host = new Form { Width = 1000, Height = 760 })
            {
                host.Show();
                BendingDefDlg dlg = new BendingDefDlg();
                dlg.Owner = host;
                dlg.pg_Bending_Data.Typ = NmBwBiegeformTyp.Stirrup;
                dlg.pg_Bending_Data.Laenge_a = 300; dlg.pg_Bending_Data.Laenge_b = 500;
                dlg.pg_Bending_Data.Hathaken = true;
                dlg.SetPG();
                string picture = null;
                dlg.Shown += (s, e) =>
                {
                    picture = ((Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC)dlg.Controls.Find("aktiveGrafik_UC1", true)[0]).AktiveName;
                    ((Button)dlg.Controls.Find("btnOK", true)[0]).PerformClick();
                };

                Assert.Equal(DialogResult.OK, dlg.ShowDialog(host));
                Assert.Equal("BF_03", picture);
                PG_Bending_Data b = dlg.pg_Bending_Data;
                Assert.Equal(new object[] { NmBwBiegeformTyp.Stirrup, 300.0, 500.0, true, 96.0 }, new object[] { b.Typ, b.Laenge_a, b.Laenge_b, b.Hathaken, b.Hakenlaenge });
            }
        }

        [Fact]
        public void ReferencePoint_KeepsTheLastValidCoordinateWhileTheTextDoesNotConvert()
        {
            // As the host opens it (DormerioHost RefPoint_UC): an outline and a point at 300 / 100.
            RefPoint_Data rp = new RefPoint_Data { Coord_X = 300, Coord_Y = 100 };
            rp.m_drawPoints.Add(new Dormebex.Geometry.Point3D(0, 0, 0));
            rp.m_drawPoints.Add(new Dormebex.Geometry.Point3D(600, 450, 0));
            RefPoint_UC dlg = new RefPoint_UC(rp);
            double cleared = 0, letter = 0;
            dlg.Shown += (s, e) =>
            {
                TextBox x = (TextBox)dlg.Controls.Find("TextBox_X", true)[0];
                x.Text = ""; cleared = rp.Coord_X;
                x.Text = "a"; letter = rp.Coord_X;
                x.Text = "0.45";
                ((Button)dlg.Controls.Find("btnOK", true)[0]).PerformClick();
            };
            Assert.Equal(DialogResult.OK, dlg.ShowDialog());
            Assert.Equal(new[] { 300.0, 300.0, 450.0, 100.0 }, new[] { cleared, letter, rp.Coord_X, rp.Coord_Y });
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
