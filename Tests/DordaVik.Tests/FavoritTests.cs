using System;
using System.Collections;
using System.IO;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.Interfaces;
using Microsoft.Win32;
using Xunit;

namespace DordaVik.Tests
{
    public class FavoritTests : IDisposable
    {
        // Windows paths, as the host hands them; MONO_IOMAP maps them.
        readonly string m_Dir = (Path.GetTempPath() + "DordaVikTests_" + Guid.NewGuid().ToString("N")).Replace('/', '\\');
        const string Ext = "(*.dvtest)|*.dvtest";

        static FavoritTests() { mallpl.InitialiseWithoutDormerio(); }

        public void Dispose()
        {
            Registry.CurrentUser.DeleteSubKeyTree(Favorit_ReadWrite.m_regPath + "\\" + Ext, false);
            if (Directory.Exists(m_Dir))
                Directory.Delete(m_Dir, true);
        }

        [Fact]
        public void FavoritFileKeepsTheValues()
        {
            WandDaten data = new WandDaten();
            data.Masse.Breite = 3100;
            data.Masse.Name = "Giebel";
            string file = m_Dir + "\\sub\\giebel.dvtest";

            Assert.True(Favorit_ReadWrite.FavoritFileWrite(data, file));
            AllDataBaseClass read = new WandDaten();
            Assert.True(Favorit_ReadWrite.FavoritFileRead(ref read, file));

            WandDaten back = (WandDaten)read;
            Assert.NotSame(data, back);
            Assert.Equal(3100.0, back.Masse.Breite);
            Assert.Equal("Giebel", back.Masse.Name);
            // The lists the frame shows are rebuilt after reading.
            Assert.Single(back.dataobjects);
        }

        [Fact]
        public void FavoritListIsKeptPerExtensionAndDropsMissingFiles()
        {
            Directory.CreateDirectory(m_Dir);
            string a = m_Dir + "\\a.dvtest", b = m_Dir + "\\b.dvtest";
            File.WriteAllText(a, "");
            File.WriteAllText(b, "");
            ComboBox combo = new ComboBox();
            ToolTip tip = new ToolTip();
            ArrayList files = new ArrayList();
            string path = m_Dir;
            Favorit_ReadWrite.AddFavoritFileToCombo(ref files, ref combo, ref tip, a, false);
            Favorit_ReadWrite.AddFavoritFileToCombo(ref files, ref combo, ref tip, b, true);
            Favorit_ReadWrite.AddFavoritFileToCombo(ref files, ref combo, ref tip, a, false);
            Assert.Equal(new[] { "a", "b" }, new[] { combo.Items[0], combo.Items[1] });
            Favorit_ReadWrite.CloseFavoritToRegister(ref path, Ext, ref combo, ref files);

            File.Delete(a);
            ComboBox combo2 = new ComboBox();
            ArrayList files2 = new ArrayList();
            string path2 = Path.GetTempPath().Replace('/', '\\');
            Favorit_ReadWrite.FavoritComboInit(ref path2, Ext, ref combo2, ref tip, ref files2);

            Assert.Equal(m_Dir, path2);
            Assert.Equal(new object[] { b }, files2.ToArray());
            Assert.Equal("b", combo2.Items[0]);
            Assert.Equal(-1, combo2.SelectedIndex);
        }

        [Fact]
        public void OnlyFiveFavoritsAreKept()
        {
            ComboBox combo = new ComboBox();
            ToolTip tip = new ToolTip();
            ArrayList files = new ArrayList();
            for (int i = 0; i < 6; i++)
                Favorit_ReadWrite.AddFavoritFileToCombo(ref files, ref combo, ref tip, m_Dir + "\\f" + i + ".dvtest", true);
            Assert.Equal(5, files.Count);
            Assert.Equal("f1", combo.Items[0]);
            Assert.Equal(4, combo.SelectedIndex);
        }
    }
}
