// 011's FEM slab palette as 012's view exchanges an element's data with it.
using System;
using System.IO;
using Dormebex.NemAll_FemPlatte;
using Xunit;

namespace FemModeler.Tests
{
    /// <summary>The host's choice of an element being changed (code 40 + element), as 012's view hands it in.</summary>
    class FemUC : NemAll_FemPlatteUC
    {
        public void Select(int code)
        {
            m_selectedListItem = code.ToString();
            // The host's input function (a native call) is not there outside the host.
            try { SetActualSelectedItemToUC(); }
            catch (DllNotFoundException) { }
        }
    }

    public class HostDataExchangeTests
    {
        [Fact]
        public void A_wall_handed_in_by_the_host_reads_back_with_its_values()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            for (DirectoryInfo d = new DirectoryInfo(Path.GetDirectoryName(typeof(HostDataExchangeTests).Assembly.Location)); d != null; d = d.Parent)
                if (Directory.Exists(Path.Combine(d.FullName, "data", "ETC", "Config.Net")))
                {
                    Environment.CurrentDirectory = Path.Combine(d.FullName, "data", "ETC");
                    break;
                }
            using (var uc = new FemUC())
            {
                uc.Select(42);

                Assert.Equal(0, uc.SetWandAllPGData(300, 1, 5, 1, -1, 1, -1, 1, true));

                double dicke = 0, z = 0, achse = 0, senkrecht = 0, emodul = 0;
                int zCount = 0, achseCount = 0, senkrechtCount = 0, mat = 0;
                bool zugfeder = false;
                string wand = null, material = null;
                Assert.Equal(0, uc.GetWandAllPGData(ref dicke, ref zCount, ref z, ref achseCount, ref achse, ref senkrechtCount, ref senkrecht, ref mat, ref zugfeder, ref emodul, ref wand, ref material));
                Assert.Equal(new[] { 300.0, 5.0 }, new[] { dicke, z });
                Assert.True(zugfeder);
                Assert.Equal(300.0, ((Wand_Data)uc.DataClass).Allgemein[0].Dicke);
            }
        }
    }
}
