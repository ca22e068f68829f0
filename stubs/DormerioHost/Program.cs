// Stand-in for the CAD host (not the real program): it does the host's part for the C# libraries.
// Each entry in Entries/ starts one export, palette or dialog as the host would (create it, hand in
// its data, join its events, show it) and prints what comes back.
// Start: mono DormerioHost.exe <entry> [arguments]; without an entry it lists them.
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace DormerioHost
{
    static class Program
    {
        [STAThread]
        static int Main(string[] args)
        {
            MethodInfo[] entries = typeof(Entries).GetMethods(BindingFlags.Public | BindingFlags.Static);
            MethodInfo entry = args.Length == 0 ? null
                : entries.FirstOrDefault(m => string.Equals(m.Name, args[0], StringComparison.OrdinalIgnoreCase));
            if (entry == null)
            {
                Console.WriteLine("usage: DormerioHost <entry> [arguments]; entries:");
                foreach (MethodInfo m in entries.OrderBy(m => m.Name))
                    Console.WriteLine("  " + m.Name);
                return 1;
            }
            Application.EnableVisualStyles();
            return (int)entry.Invoke(null, new object[] { args.Skip(1).ToArray() });
        }
    }

    /// <summary>The host's entries: one file a part in Entries/, each a public static int Name(string[] args).</summary>
    static partial class Entries
    {
    }
}
