using System.Drawing;
using Dormebex.UITypeEditors;
using Xunit;

namespace Dormebex.Tests
{
    public class EditorTests
    {
        /// <summary>Dark pixels of a true/false cell painted as the grid paints it (Mono's grid hands in no context).</summary>
        static int DarkPixels(bool value)
        {
            using (Bitmap bmp = new Bitmap(19, 11))
            using (Graphics g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                new Editor_CheckBox().PaintValue(value, g, new Rectangle(0, 0, 19, 11));
                int dark = 0;
                for (int x = 0; x < bmp.Width; x++)
                    for (int y = 0; y < bmp.Height; y++)
                        if (bmp.GetPixel(x, y).R < 100) dark++;
                return dark;
            }
        }

        [Fact]
        public void TrueIsPaintedTickedFalseEmpty()
        {
            Assert.True(DarkPixels(true) > 0);
            Assert.Equal(0, DarkPixels(false));
        }
    }
}
