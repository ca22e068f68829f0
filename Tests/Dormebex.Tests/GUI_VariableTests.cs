using System;
using Dormebex.Defin_GUI_Variable;
using Microsoft.Win32;
using Xunit;

namespace Dormebex.Tests
{
    public class GUI_VariableTests : IDisposable
    {
        readonly string m_Base = @"Software\DormebexTests\" + Guid.NewGuid().ToString("N");

        public GUI_VariableTests()
        {
            HostOff.Init();
            GUI_Variable.RegisterPathBase(m_Base);
        }

        public void Dispose()
        {
            Registry.CurrentUser.DeleteSubKeyTree(m_Base, false);
        }

        static GUI_Variable Stuetze()
        {
            GUI_Variable v = new GUI_Variable();
            v.ApplikationName = "Stuetze";
            v.ConfigDName = @"C:\cfg\Stuetze.xml";
            return v;
        }

        [Fact]
        public void SettingIsKeptInTheRegistry()
        {
            GUI_Variable v = Stuetze();
            Assert.Equal(0, v.LoadDataVonRegister());
            Assert.Equal("de", v.Aktsprache);
            v.Aktsprache = "en";
            v.AutoSave = 0;
            v.SaveDataInRegister();

            GUI_Variable w = Stuetze();
            Assert.Equal(0, w.LoadDataVonRegister());
            Assert.Equal("en", w.Aktsprache);
            Assert.Equal(0, w.AutoSave);
            Assert.Equal(@"C:\cfg\Stuetze.xml", w.ConfigDName);
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey(m_Base + @"\Stuetze\Stuetze\Settings"))
            {
                Assert.Equal("en", key.GetValue("Language"));
            }
        }

        [Fact]
        public void LoadNeedsConfigApplicationAndBase()
        {
            GUI_Variable v = new GUI_Variable();
            Assert.Equal(-1, v.LoadDataVonRegister());
            v.ConfigDName = @"C:\cfg\Stuetze.xml";
            Assert.Equal(-2, v.LoadDataVonRegister());
            v.ApplikationName = "Stuetze";
            GUI_Variable.RegisterPathBase(string.Empty);
            Assert.Equal(-3, v.LoadDataVonRegister());
        }
    }
}
