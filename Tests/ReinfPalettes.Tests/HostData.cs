using System;
using System.IO;

namespace ReinfPalettes.Tests
{
    /// <summary>Outside the host, as the host stand-in does: no host started, the working folder at data/ETC.</summary>
    static class HostData
    {
        public static void Init()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            // The host's current value 40, which 024 and 029 read as the current bar diameter.
            Dormebex.Interfaces.NemAll_DataResource.rrstwp_C_(40, 12.0);
            for (DirectoryInfo d = new DirectoryInfo(Path.GetDirectoryName(typeof(HostData).Assembly.Location)); d != null; d = d.Parent)
                if (Directory.Exists(Path.Combine(d.FullName, "data", "ETC", "Config.Net")))
                {
                    Environment.CurrentDirectory = Path.Combine(d.FullName, "data", "ETC");
                    return;
                }
        }
    }
}
