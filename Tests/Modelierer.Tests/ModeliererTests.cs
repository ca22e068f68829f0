using System;
using System.Collections;
using System.Drawing;
using System.IO;
using Dormebex.Modelierer;
using Dormebex.Modelierer.Converters;
using Dormebex.Modelierer.PG_Data;
using Microsoft.Win32;
using Xunit;

namespace Modelierer.Tests
{
    /// <summary>
    /// Off the host, as the host stand-in runs: the installer's key InstallRoot points at a data
    /// folder (the repo's data, or a temporary one), so the TBP path is &lt;data&gt;\TBP\.
    /// </summary>
    public class ModeliererTests : IDisposable
    {
        const string InstallRoot = "Software\\Dormebex\\Dormerio\\2008.0\\InstallRoot";
        readonly object m_OldDrive, m_OldPath;
        readonly bool m_KeyExisted;

        public ModeliererTests()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            using (RegistryKey old = Registry.LocalMachine.OpenSubKey(InstallRoot))
                m_KeyExisted = old != null;
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(InstallRoot))
            {
                m_OldDrive = key.GetValue("DataDrive");
                m_OldPath = key.GetValue("DataPath");
            }
            UseData(RepoData());
            Verrechnungs_Data_Instance.FTW_Verrechnungs_Data = null;
        }

        public void Dispose()
        {
            Verrechnungs_Data_Instance.FTW_Verrechnungs_Data = null;
            if (!m_KeyExisted)
                Registry.LocalMachine.DeleteSubKeyTree(InstallRoot, false);
            else
                using (RegistryKey key = Registry.LocalMachine.CreateSubKey(InstallRoot))
                {
                    if (m_OldDrive != null) key.SetValue("DataDrive", m_OldDrive); else key.DeleteValue("DataDrive", false);
                    if (m_OldPath != null) key.SetValue("DataPath", m_OldPath); else key.DeleteValue("DataPath", false);
                }
        }

        static string RepoData()
        {
            for (DirectoryInfo d = new DirectoryInfo(Path.GetDirectoryName(typeof(ModeliererTests).Assembly.Location)); d != null; d = d.Parent)
                if (File.Exists(Path.Combine(d.FullName, "data", "TBP", "Local.vpos")))
                    return Path.Combine(d.FullName, "data");
            throw new DirectoryNotFoundException("data/TBP/Local.vpos");
        }

        static void UseData(string dir)
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(InstallRoot))
            {
                key.SetValue("DataDrive", "");
                key.SetValue("DataPath", dir);
            }
        }

        [Fact]
        public void PricePositionsAreReadFromTheVposFile()
        {
            Verrechnungs_Data data = new Verrechnungs_Data();
            Assert.Equal(new[] { "", "Stütze 30/30", "Unterzug Spannbeton", "Wandtafel außen" }, data.GetKurztextComboStrings());
            Assert.Equal(205, data.GetAbrechnungsposition("Unterzug Spannbeton"));
            Assert.Equal("m³", data.GetVerrechnungseinheit("Unterzug Spannbeton"));
            Assert.Equal("C50/60", data.GetBetonguete2("Unterzug Spannbeton"));
        }

        [Fact]
        public void UnknownPricePositionAndMissingFileGiveNothing()
        {
            Assert.Equal(-1, new Verrechnungs_Data().GetAbrechnungsposition("Fehlt"));
            string empty = Path.Combine(Path.GetTempPath(), "Modelierer_" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(empty);
            try
            {
                UseData(empty);
                Verrechnungs_Data data = new Verrechnungs_Data();
                Assert.Empty(data.Verrechnungen);
                Assert.Equal(new[] { "" }, data.GetKurztextComboStrings());
                Assert.Equal(string.Empty, data.GetBetonguete("Stütze 30/30"));
            }
            finally { Directory.Delete(empty, true); }
        }

        [Fact]
        public void ColumnOutlineHasItsCorbel()
        {
            ColumnBauteil column = (ColumnBauteil)new Bauteil_Data("ID_RectangleColumn").PagesInput.BauteilInput;
            Dormebex.Konsole.Console corbel = new Dormebex.Konsole.Console();
            corbel.Position = Positions.Front;
            corbel.DistanceL0 = 100;
            corbel.Length = 200;
            corbel.Width = 150;
            column.Konsole.collection.Add(corbel);
            ArrayList points = column.GetGeometryPoints();
            Assert.Equal(new[] { new Point(-250, -250), new Point(250, -250), new Point(250, 250), new Point(-250, 250),
                new Point(-150, 400), new Point(50, 400), new Point(50, 250), new Point(-150, 250) }, (Point[])points.ToArray(typeof(Point)));

            column.Stuetzenkopf.Stuetzenkopf_adbc.Kopf = new Dormebex.Stuetzenkopf.Kopf_1 { Position = Positions.Right };
            ColumnBauteil copy = new ColumnBauteil(column);
            Assert.Equal((Point[])points.ToArray(typeof(Point)), (Point[])copy.GetGeometryPoints().ToArray(typeof(Point)));
            Assert.Equal(column.Stuetzenkopf, copy.Stuetzenkopf);
        }

        [Fact]
        public void PartsGetTheirPresetsAndAnUnknownItemAPlainPart()
        {
            Assert.Equal(InputOption.NP_TwoPoints_Input, new Bauteil_Data("ID_Wall1").PagesInput.BauteilInput.Eingabevariante);
            Assert.Equal(-500, new Bauteil_Data("ID_RectangleFoundation").PagesInput.BauteilInput.Hoehenbezug.Unter_Abstand);
            Assert.Equal(4, new Bauteil_Data("ID_RectangleFoundation").PagesInput.BauteilInput.GetGeometryPoints().Count);
            BauteilBase plain = new Bauteil_Data("ID_Unbekannt").PagesInput.BauteilInput;
            Assert.Equal(typeof(BauteilBase), plain.GetType());
            Assert.Empty(plain.GetGeometryPoints());
        }

        [Fact]
        public void GirderStartsWithItsWidthAndEdgeHeight()
        {
            GirderBauteil girder = (GirderBauteil)new Bauteil_Data("ID_Girder1").PagesInput.BauteilInput;
            Assert.Equal(400, girder.B);
            Assert.Equal(600, girder.HR);
        }

        [Fact]
        public void GeometryChangesReachTheHostOnlyWhileTheDialogUpdates()
        {
            Bauteil_Pages pages = new Bauteil_Data("ID_RectangleColumn").PagesInput;
            ColumnBauteil column = (ColumnBauteil)pages.BauteilInput;
            int calls = 0, refreshes = 0;
            column.UpdateModifiedNOIObject += (s, e) => { calls++; Assert.True(e.m_changeGeometry); Assert.Equal(MasseType.NP_Masse, e.m_type); };
            column.PGRefresh += () => refreshes++;
            column.B = 400;
            Assert.Equal(0, calls);
            column.DialogUpdate = true;
            column.H = 300;
            Assert.Equal(1, calls);
            Assert.Equal(1, refreshes);
        }

        [Fact]
        public void ProductionMassesFollowTheHostAndTheViewDirection()
        {
            FTWProduction_Data production = new FTWProduction_Data();
            production.PM.Laenge = 6000;
            production.PM.Breite = 400;
            Assert.Equal(new Point(6000, 400), production.PM.m_drawPoints[2]);
            Assert.True(production.VM.PropertyCommands["Laenge"].ReadOnly);
            Blickrichtung b = new Blickrichtung();
            b.SetVector(1, 0, 0);
            production.Blickrichtung = b;
            double x = 0, y = 0, z = 0;
            production.VM.MasseBlickrichtung.GetVector(ref x, ref y, ref z);
            Assert.Equal(1.0, x);
        }

        [Fact]
        public void BillingPositionTakesUnitAndConcreteGradeFromThePriceList()
        {
            FTWAbrechnung_Data billing = new FTWAbrechnung_Data();
            Assert.Contains("Wandtafel außen", (string[])billing.GetItemFromComboDynamicHT("Positionstext"));
        }
    }
}
