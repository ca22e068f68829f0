using System;
using System.IO;
using System.Reflection;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.Interfaces;
using Microsoft.Win32;
using Xunit;

namespace DordaVik.Tests
{
    /// <summary>
    /// The palette keeps its data class in &lt;USR&gt;\&lt;Type&gt;_last.xml. Without the host the USR
    /// folder comes from the installer's key InstallRoot (as stubs/DormerioSetup writes it); the
    /// test points it at a temporary folder and puts the old values back afterwards.
    /// </summary>
    public class LastStateTests : IDisposable
    {
        const string InstallRoot = "Software\\Dormebex\\Dormerio\\2008.0\\InstallRoot";
        readonly string m_Dir = Path.Combine(Path.GetTempPath(), "DordaVikLast_" + Guid.NewGuid().ToString("N"));
        readonly object m_OldDrive, m_OldPath;
        readonly bool m_KeyExisted;

        class WandPalette : Palette_UserControl
        {
            protected override string SetConfigurationXMLFile() { return ""; }
            protected override string SetConfigurationPath() { return ""; }
            protected override string SetIniFilesPath() { return ""; }
            protected override string SetRegistryKey() { return "DordaVikTests"; }
            public override void SetActualSelectedItemToUC() { }
            protected override Assembly SetAssemblyWithStringTable() { return typeof(Palette_UserControl).Assembly; }
            protected override string SetStringTableName() { return "DordaVik_StrTable"; }
            protected override void InitializeDataClassDelegates() { }
        }

        public LastStateTests()
        {
            mallpl.InitialiseWithoutDormerio();
            Directory.CreateDirectory(Path.Combine(m_Dir, "USR"));
            using (RegistryKey old = Registry.LocalMachine.OpenSubKey(InstallRoot))
                m_KeyExisted = old != null;
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(InstallRoot))
            {
                m_OldDrive = key.GetValue("DataDrive");
                m_OldPath = key.GetValue("DataPath");
                key.SetValue("DataDrive", "");
                key.SetValue("DataPath", m_Dir);
            }
        }

        public void Dispose()
        {
            if (!m_KeyExisted)
                Registry.LocalMachine.DeleteSubKeyTree(InstallRoot, false);
            else
                using (RegistryKey key = Registry.LocalMachine.CreateSubKey(InstallRoot))
                {
                    if (m_OldDrive != null) key.SetValue("DataDrive", m_OldDrive); else key.DeleteValue("DataDrive", false);
                    if (m_OldPath != null) key.SetValue("DataPath", m_OldPath); else key.DeleteValue("DataPath", false);
                }
            Directory.Delete(m_Dir, true);
        }

        [Fact]
        public void LastStateIsWrittenAndReadBack()
        {
            WandPalette palette = new WandPalette();
            WandDaten data = new WandDaten();
            data.Masse.Breite = 3300;
            palette.DataClass = data;
            palette.Write_LastState();
            Assert.True(File.Exists(Path.Combine(m_Dir, "USR", "WandDaten_last.xml")));

            WandPalette next = new WandPalette();
            next.DataClass = new WandDaten();
            Assert.Equal(3300.0, ((WandDaten)next.DataClass).Masse.Breite);
        }
    }
}
