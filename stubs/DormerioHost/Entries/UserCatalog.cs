// Host entry for 021 (user catalogue export): the host shows its window, calls the export over it
// and prints the XML the export wrote. Start: mono DormerioHost.exe UserCatalog [sub]
// (sub: the attributes of the chosen entry's sub-entries).
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int UserCatalog(string[] args)
        {
            bool subEntries = args.Length > 0 && args[0] == "sub";
            using (Form host = new Form { Text = "Dormerio (host stand-in)", ClientSize = new Size(800, 600) })
            {
                host.Show();
                Application.DoEvents();
                string docName = NemUserKatalogExport.RunUserKatalog(host.Handle, subEntries);
                if (docName == null)
                {
                    Console.WriteLine("user catalogue: cancelled");
                    return 1;
                }
                Console.WriteLine(Path.GetFullPath(docName) + ":");
                Console.WriteLine(File.ReadAllText(docName));
                return 0;
            }
        }
    }
}
