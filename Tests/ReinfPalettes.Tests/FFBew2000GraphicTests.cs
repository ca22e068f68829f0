using Dormebex.NP_FFBew2000;
using Xunit;

namespace ReinfPalettes.Tests
{
    /// <summary>The palette shown (its Load: the shapes of the bar types), then the host's choice of the bar type.</summary>
    class FFBew2000UC : NP_FFBew2000_UC
    {
        public void Select(string item) { OnLoad(System.EventArgs.Empty); m_selectedListItem = item; SetActualSelectedItemToUC(); }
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
    }
}
