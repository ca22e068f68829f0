using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Dormebex.NP_FFBew2000;
using Dormebex.NP_FFBew2000.Converters;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.PG_Data;
using Xunit;

namespace ReinfPalettes.Tests
{
    public class FFBew2000Tests
    {
        public FFBew2000Tests() { HostData.Init(); }

        [Fact]
        public void BentUpBarKeepsItsTotalLength()
        {
            var bend = new PG_Aufbiegung_PG_Data(SchenkelTyp.Aufbiegung);
            bend.DialogUpdate = false;
            bend.lange_A = 500; bend.lange_B = 320; bend.hohe = 100; bend.winkel = 45;
            bend.InitializeGesamtlaenge();           // 500 + 100 / tan 45 + 320 = 920
            bend.DialogUpdate = true;
            bend.lange_A = 600;
            Assert.Equal(220.0, bend.lange_B, 6);
            bend.lange_B = 300;
            Assert.Equal(520.0, bend.lange_A, 6);
        }

        [Fact]
        public void LegLengthsConvertAndRefuseNegative()
        {
            var legs = new PG_SchenkellangeAnfEnd_PG_Data(2000, new PG_IngBauAnchoringLength_Data(12.0), new PG_IngBauAnchoringLength_Data(12.0));
            var conv = new Converter_Schenkellaenge();
            legs.AnfangSchenkel = (PG_IngBauAnchoringLength_Data)conv.ConvertFrom(null, System.Globalization.CultureInfo.InvariantCulture, "0.25");   // in m, the host's unit here
            Assert.Equal(250.0, legs.AnfangSchenkel.length);
            Assert.Equal(2000.0, legs.EisenLange);
            Assert.ThrowsAny<Exception>(() => conv.ConvertFrom(null, System.Globalization.CultureInfo.InvariantCulture, "-5"));
            Assert.ThrowsAny<Exception>(() => new Converter_IngBauBiegerolle().ConvertFrom(null, System.Globalization.CultureInfo.InvariantCulture, "-4"));
            Assert.Equal(7.0, new Converter_IngBauBiegerolle().ConvertFrom(null, System.Globalization.CultureInfo.InvariantCulture, "7 x ds"));
        }

        [Fact]
        public void BendingShapeHandsOnValuesAndHooks()
        {
            var data = new PG_FFBew2000_Data("ExpForm13");
            var exp = (PG_BewExpForm_Data)data.FFBew2000Tabs.Position[0];
            var sent = new List<string>();
            var messages = new List<string>();
            exp.ChangeValueInPG += (s, e) => sent.Add(e.PropertyName + "=" + e.sValue);
            exp.ShowMessage += (text, caption, buttons, icon, def) => { messages.Add(text); return DialogResult.OK; };
            exp.InfoIfMarkNumberExist_DlgData += (s, e) => e.MarkNumberExist = e.MarkNumber == 7;
            exp.DialogUpdate = true;
            exp.UpdateDormerio = 1;

            exp.HakenAnfang = true;
            exp.HakenwinkelAnf = 90;
            Assert.Contains(sent, v => v.StartsWith("HakenwinkelAnf="));
            Assert.Equal(168.0, exp.HakenLaengeAnf);   // ds 12: 47.1 bend + 120 end

            exp.Positionsnummer = 3;
            Assert.Contains("Positionsnummer=3", sent);
            exp.Positionsnummer = 7;                   // the host already has mark 7
            Assert.Equal(3, exp.Positionsnummer);
            Assert.Single(messages);

            // The host refuses a new diameter: the roller and hooks are those of the old one again.
            exp.ChangeValueInPG += (s, e) => { if (e.PropertyName == "Durchmesser" && e.dValue == 20.0) e.ReturnValue = 1; };
            exp.Durchmesser = 20;
            Assert.Equal(12.0, exp.Durchmesser);
            Assert.Equal(4.0, exp.BiegerolleAlsFaktor);
            Assert.Equal(168.0, exp.HakenLaengeAnf);
        }

        [Fact]
        public void DeletedPreviewLegLeavesTheLastLegAndCornerSelected()
        {
            var free = new PG_BewFreieForm_Data();
            for (int i = 0; i < 3; i++)
                free.SchenkelAddieren();
            free.SchenkelLoeschen(true);
            Assert.Equal(free.Schenkel.SchenkelData.Count, free.Schenkel.SchenkelNummer);
            Assert.Equal(free.Ecke.EckeData.Count, free.Ecke.EckNummer);
        }
    }
}
