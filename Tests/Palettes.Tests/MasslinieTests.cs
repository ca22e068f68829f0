using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Xml.Serialization;
using Dormebex.DordaVik.UserControls;
using Dormebex.Masslinie;
using Dormebex.Masslinie.PG_Data;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.Masslinie.UserControls;
using Xunit;

namespace Palettes.Tests
{
    public class MasslinieTests
    {
        public MasslinieTests()
        {
            HostOff.Init();
        }

        /// <summary>The palette's start as the host's view makes it: its list and last item, the item's data and last state.</summary>
        static NPMasslinieUC Start()
        {
            NPMasslinieUC uc = new NPMasslinieUC();
            uc.Palette_UserControl_Load(false);
            uc.SetActualSelectedItemToUC();
            return uc;
        }

        [Fact]
        public void LayingText_ComesBackAtTheNextStart()
        {
            NPMasslinieUC uc = Start();
            uc.ComboBox_Selection.SelectedIndex = uc.Get_cmbSelectionItemIndex("Masslinientyp_E");
            VerlegetextE text = (VerlegetextE)((Masslinie_Data)uc.DataClass).PagesInput.VerlegetextInput;
            text.Lage = 4;
            text.Durchmesser = true;
            uc.Palette_UserControl_Close();

            text = (VerlegetextE)((Masslinie_Data)Start().DataClass).PagesInput.VerlegetextInput;
            Assert.Equal(4, text.Lage);
            Assert.True(text.Durchmesser);
        }

        [Fact]
        public void Favorit_SavedInTheDialog_IsListedAtTheNextStart()
        {
            string name = "MasslinieTests_" + Guid.NewGuid().ToString("N");
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Favorit_ReadWrite.m_regPath, false);
            NPMasslinieUC uc = Start();
            // The user names the file in the save dialog, in the folder it opens on (the host's STD), and saves.
            EventHandler user = null;
            user = (s, e) =>
            {
                Form dlg = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Visible && f.AcceptButton != null);
                if (dlg == null) return;
                Application.Idle -= user;
                dlg.Controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = name + ".adbc";
                dlg.AcceptButton.PerformClick();
            };
            Application.Idle += user;
            ToolBar favorits = uc.ToolBarFavoritsControl;
            typeof(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(favorits, new object[] { new ToolBarButtonClickEventArgs(favorits.Buttons[2]) });
            uc.Palette_UserControl_Close();

            uc = Start();
            string listed = (string)uc.favorit_files.Cast<object>().Single();
            Assert.True(File.Exists(listed));
            File.Delete(listed);
            Assert.Equal(name, uc.ComboFavoritsNames.Items[0].ToString());
        }

        [Theory]
        [InlineData("Masslinientyp_B", typeof(MasslinieAB), typeof(VerlegetextABD))]
        [InlineData("Masslinientyp_C", typeof(MasslinieC), typeof(VerlegetextC))]
        [InlineData("Masslinientyp_D", typeof(MasslinieD), typeof(VerlegetextABD))]
        [InlineData("Masslinientyp_E", typeof(MasslinieE), typeof(VerlegetextE))]
        [InlineData("unbekannt", typeof(MasslinieAB), typeof(VerlegetextABD))]
        public void EachType_GetsItsSettingsAndLayingText(string type, System.Type masslinie, System.Type verlegetext)
        {
            Masslinie_Data data = new Masslinie_Data(type);
            Assert.IsType(masslinie, data.PagesInput.MasslinieInput);
            Assert.IsType(verlegetext, data.PagesInput.VerlegetextInput);
        }

        [Fact]
        public void Converters_ShowTheStringTableTexts()
        {
            Assert.Equal("am Anfang", new Converter_Place().ConvertToString(Places.Head));
            Assert.Equal("links oben", new Converter_Positions().ConvertToString(Positions.LeftUp));
            Assert.Equal(TextPointers1.Auto3, new Converter_TextPointer1().ConvertFromString("automatisch, 3 Punkte"));
        }

        [Fact]
        public void PlaceDropDown_SelectsTheRowOfItsValue()
        {
            PlaceCtrl ctrl = new PlaceCtrl();
            ctrl.Place = Places.Tail;
            Assert.Equal(3, ctrl.ListView.SmallImageList.Images.Count);
            Assert.True(ctrl.ListView.Items[2].Selected);
            Assert.False(ctrl.ListView.Items[1].Selected);
            Assert.Equal("am Ende", ctrl.ListView.Items[2].Text);
            ShowSymbolCtrl symbols = new ShowSymbolCtrl();
            symbols.ShowSymbol = ShowSymbols.ShowSymbol_E;
            Assert.True(symbols.ListView.Items[4].Selected);
            Assert.Equal("Zeigerendsymbol E", symbols.ListView.Items[4].Text);
        }

        [Fact]
        public void ReturnInADropDownWithoutASelectedRow_KeepsTheValue()
        {
            PlaceCtrl place = new PlaceCtrl();
            ShowSymbolCtrl symbols = new ShowSymbolCtrl();
            foreach (Control ctrl in new Control[] { place, symbols })
            {
                Message key = Message.Create(ctrl.Handle, 0x100, (IntPtr)Keys.Return, IntPtr.Zero);
                Assert.True(ctrl.PreProcessMessage(ref key));
            }
            Assert.Equal(Places.Off, place.Place);
            Assert.Equal(ShowSymbols.ShowSymbol_A, symbols.ShowSymbol);
        }

        [Fact]
        public void SettingsOfTypeD_AreStoredAndReadBackAsTheirBaseClass()
        {
            Masslinie_Data data = new Masslinie_Data("Masslinientyp_D");
            MasslinieD d = (MasslinieD)data.PagesInput.MasslinieInput;
            d.Transportpunkt = Positions.LeftUp;
            d.AbstandDx = 1.25;
            d.Fixieren = true;
            XmlSerializer xml = new XmlSerializer(typeof(MasslinieBase));
            StringWriter text = new StringWriter();
            xml.Serialize(text, d);
            MasslinieD read = Assert.IsType<MasslinieD>(xml.Deserialize(new StringReader(text.ToString())));
            Assert.Equal(Positions.LeftUp, read.Transportpunkt);
            Assert.Equal(1.25, read.AbstandDx);
            Assert.True(read.Fixieren);
        }
    }
}
