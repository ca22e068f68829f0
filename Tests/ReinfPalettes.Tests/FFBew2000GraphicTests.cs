using Dormebex.NP_FFBew2000;
using Xunit;

namespace ReinfPalettes.Tests
{
    /// <summary>The palette shown (its Load: the shapes of the bar types), then the host's choice of the bar type.</summary>
    class FFBew2000UC : NP_FFBew2000_UC
    {
        public void Select(string item) { OnLoad(System.EventArgs.Empty); m_selectedListItem = item; SetActualSelectedItemToUC(); }
        public void LoadFavorit(string file) { LoadFavoritToPalette(file); }
    }

    public class FFBew2000GraphicTests
    {
        public FFBew2000GraphicTests() { HostData.Init(); }

        [Fact]
        public void A_value_of_the_bending_shape_chosen_in_the_grid_keeps_its_drawing()
        {
            using (var uc = new FFBew2000UC())
            {
                uc.Select("Stabform_Form1");
                Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC graphic = uc.DLG_Ctrl.ActiveGraphicControl;
                // What the frame draws when a row of the shape's values is chosen.
                graphic.DrawPictureInGraphic("Stabform_Activ", string.Empty);

                Assert.Equal("Stabform_Form1_F01", graphic.AktiveName);
                Assert.NotEmpty(graphic.AgView.Document.GetBaseArray());
            }
        }

        [Fact]
        public void A_favourite_of_the_old_format_with_two_positions_is_read_whole()
        {
            using (var uc = new FFBew2000UC())
            {
                uc.Select("Stabform_Form1");
                string file = System.IO.Path.GetTempFileName();
                Dormebex.DordaVik.UserControls.Favorit_ReadWrite.FavoritFileWrite(uc.DLG_Ctrl.DataClass, file);
                string text = System.IO.File.ReadAllText(file);
                int start = text.IndexOf("<PG_BewBaseForm_Data ");
                int end = text.IndexOf("</PG_BewBaseForm_Data>") + "</PG_BewBaseForm_Data>".Length;
                string old = System.Text.RegularExpressions.Regex.Replace(text.Substring(start, end - start), "<PG_BewBaseForm_Data [^>]*>", "<PG_BewPosition_Data>").Replace("PG_BewBaseForm_Data>", "PG_BewPosition_Data>");
                System.IO.File.WriteAllText(file, text.Substring(0, start) + old + old + text.Substring(end));

                uc.LoadFavorit(file);
                Assert.DoesNotContain("PG_BewPosition_Data", System.IO.File.ReadAllText(file));
                System.IO.File.Delete(file);
            }
        }
    }
}
