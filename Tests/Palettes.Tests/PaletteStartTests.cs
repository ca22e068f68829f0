using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Dormebex.DordaVik.UserControls;
using Dormebex.KoFeRaster;
using Dormebex.KoFeRaster.PG_Data;
using Microsoft.Win32;
using Xunit;

namespace Palettes.Tests
{
    /// <summary>
    /// The palette's own start and close as the host's views join them (Palette_UserControl_Load,
    /// the item, the last state; Palette_UserControl_Close), on the axis-grid palette with its
    /// selection list data/ETC/Config.Net/NP_KoFeRaster/ListViewItems.ini (installer's registry).
    /// </summary>
    public class PaletteStartTests : IDisposable
    {
        readonly string m_Favorit = (Path.GetTempPath() + "PaletteStartTests_" + Guid.NewGuid().ToString("N") + ".coprast").Replace('/', '\\');
        string m_RegistryKey;

        public PaletteStartTests()
        {
            HostOff.Init();
        }

        public void Dispose()
        {
            if (m_RegistryKey != null)
                Registry.CurrentUser.DeleteSubKeyTree(m_RegistryKey, false);
            foreach (string file in new[] { m_Favorit, Palette_UserControl.GetStaticLastStateFileName(new KoFeRaster_Data_Raster()),
                Palette_UserControl.GetStaticLastStateFileName(new KoFeRaster_Data_Ax()) })
                if (File.Exists(file))
                    File.Delete(file);
        }

        /// <summary>CNP__View_OnCreate (023, 028): the palette's start, its item, its last state.</summary>
        static NP_KoFeRaster_UC Start()
        {
            NP_KoFeRaster_UC uc = new NP_KoFeRaster_UC();
            uc.Palette_UserControl_Load(false);
            uc.SetActualSelectedItemToUC();
            string last = uc.GetLastStateFileName(null);
            if (File.Exists(last)) uc.Read_LastState();
            else { uc.Write_LastState(); File.Delete(last); }
            return uc;
        }

        [Fact]
        public void ListFromTheIni_FavoritBack_LastItemAtTheNextStart()
        {
            m_RegistryKey = new NP_KoFeRaster_UC().MainRegistryKey;
            Dispose();
            NP_KoFeRaster_UC uc = Start();

            // The list holds the ini's items; without a last item the first is chosen.
            Assert.Equal(new[] { "ID_Raster", "ID_Ax" }, Array.ConvertAll(new ArrayList(uc.ComboBox_Selection.Items).ToArray(), i => ((ItemTagValues)i).m_strInternalName));
            Assert.Equal("ID_Raster", uc.SelectedListItem);

            // Another item chosen in the list is selected.
            uc.ComboBox_Selection.SelectedIndex = 1;
            Assert.Equal("ID_Ax", uc.SelectedListItem);
            KoFeRaster_Item_Ax ax = ((KoFeRaster_Data_Ax)uc.DataClass).PagesInput.PagesItem;

            // A favourite saved (what the save button writes) and chosen in the favourites list again
            // brings its values back.
            ax.AxOverhang = 750;
            Assert.True(Favorit_ReadWrite.FavoritFileWrite(uc.DataClass, m_Favorit));
            ComboBox favorits = uc.ComboFavoritsNames;
            ToolTip tip = new ToolTip();
            Favorit_ReadWrite.AddFavoritFileToCombo(ref uc.favorit_files, ref favorits, ref tip, m_Favorit, false);
            ax.AxOverhang = 900;
            favorits.SelectedIndex = uc.favorit_files.IndexOf(m_Favorit);
            Assert.Equal(750.0, ((KoFeRaster_Data_Ax)uc.DataClass).PagesInput.PagesItem.AxOverhang);

            // Closed, the next start comes back with the last item and its values.
            uc.Palette_UserControl_Close();
            uc = Start();
            Assert.Equal("ID_Ax", uc.SelectedListItem);
            Assert.Equal("ID_Ax", ((ItemTagValues)uc.ComboBox_Selection.SelectedItem).m_strInternalName);
            Assert.Equal(750.0, ((KoFeRaster_Data_Ax)uc.DataClass).PagesInput.PagesItem.AxOverhang);
        }

        [Fact]
        public void StartedOnItsLastState_TheGridEditsTheDataTheHostReadsAndKeeps()
        {
            m_RegistryKey = new NP_KoFeRaster_UC().MainRegistryKey;
            Dispose();
            Start().Palette_UserControl_Close();

            // Started again, the last state read: the grid shows the palette's own data, which is kept on close.
            NP_KoFeRaster_UC uc = Start();
            Assert.Same(uc.DataClass, uc.DLG_Ctrl.DataClass);
            ((KoFeRaster_Data_Raster)uc.DLG_Ctrl.DataClass).PagesInput.PagesItem_X.RasterAxOverhang = 900;
            uc.Palette_UserControl_Close();
            Assert.Equal(900.0, ((KoFeRaster_Data_Raster)Start().DataClass).PagesInput.PagesItem_X.RasterAxOverhang);
        }

        [Fact]
        public void FunctionToolbar_ShowsBelowTheGridOnEveryTab_AndItsResetPutsTheValuesBack()
        {
            m_RegistryKey = new NP_KoFeRaster_UC().MainRegistryKey;
            Dispose();
            NP_KoFeRaster_UC uc = new NP_KoFeRaster_UC { Dock = DockStyle.Fill };
            // The host's answer to "Eingabeparameter zurücksetzen": the item's values put back.
            uc.ReloadFromKataloge += (s, e) => uc.RefreshDataClass(new KoFeRaster_Data_Raster());
            using (Form form = new Form { ClientSize = new Size(330, 700) })
            {
                form.Controls.Add(uc);
                form.Show();
                uc.Palette_UserControl_Load(false);
                uc.SetActualSelectedItemToUC();
                ToolBar bar = uc.ToolBarFunctionsControl;
                foreach (int tab in new[] { 0, 1 })
                {
                    uc.DLG_Ctrl.SelectedTabItemIndex = tab;
                    Application.DoEvents();
                    BasePG_Ctrl pg = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl();
                    // On the page's grid control, below the grid, above the favourites; its button can be seen.
                    Assert.Same(pg.TableLPanel, bar.Parent);
                    Assert.True(pg.TableLPanel.Visible);
                    Assert.InRange(pg.TableLPanel.Top, pg.PropGrid.Bottom, pg.ClientSize.Height - pg.TableLPanel.Height);
                    Assert.True(pg.RectangleToScreen(pg.ClientRectangle).Bottom <= uc.ToolBarFavoritsControl.RectangleToScreen(Rectangle.Empty).Top);
                    Assert.False(bar.Buttons[0].Rectangle.IsEmpty);
                }

                ((KoFeRaster_Data_Raster)uc.DataClass).PagesInput.PagesItem_Y.RasterAxOverhang = 800;
                // A click on the button, as the mouse gives it.
                Rectangle button = bar.Buttons[0].Rectangle;
                MouseEventArgs at = new MouseEventArgs(MouseButtons.Left, 1, button.X + button.Width / 2, button.Y + button.Height / 2, 0);
                typeof(Control).GetMethod("OnMouseDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(bar, new object[] { at });
                typeof(Control).GetMethod("OnMouseUp", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(bar, new object[] { at });
                Assert.Equal(500.0, ((KoFeRaster_Data_Raster)uc.DataClass).PagesInput.PagesItem_Y.RasterAxOverhang);
            }
        }
    }
}
