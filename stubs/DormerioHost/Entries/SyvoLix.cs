// Host entries for 017's dialogs: BendingDefDlg (bending shape with the active graphic of
// data/ETC/Config.Net/IxsaVex) and RefPoint_UC (pick a reference point on an outline). Each prints
// what the user leaves on OK.
// Start: mono DormerioHost.exe BendingDefDlg [type 0-8] [haken]   |   mono DormerioHost.exe RefPoint_UC
using System;
using System.IO;
using System.Windows.Forms;
using Dormebex.Geometry;
using Dormebex.Interfaces;
using Dormebex.SyvoLix.Forms;
using Dormebex.SyvoLix.PG_Data;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int BendingDefDlg(string[] args)
        {
            HostOff();

            Form host = new Form { Text = "Dormerio", Left = 0, Top = 0, Width = 1000, Height = 760, StartPosition = FormStartPosition.Manual };
            host.Show();
            BendingDefDlg dlg = new BendingDefDlg();
            dlg.Owner = host;
            dlg.pg_Bending_Data.Typ = (NmBwBiegeformTyp)(args.Length > 0 ? int.Parse(args[0]) : 3);
            dlg.pg_Bending_Data.Laenge_a = 300; dlg.pg_Bending_Data.Laenge_b = 500;
            dlg.pg_Bending_Data.Hathaken = args.Length > 1 && args[1] == "haken";
            dlg.SetPG();
            if (dlg.ShowDialog(host) != DialogResult.OK)
            {
                Console.WriteLine("BendingDefDlg: cancelled");
                return 1;
            }
            PG_Bending_Data b = dlg.pg_Bending_Data;
            Console.WriteLine("Typ = " + b.Typ + ", a = " + b.Laenge_a + ", b = " + b.Laenge_b + ", Haken = " + b.Hathaken + ", Hakenlaenge = " + b.Hakenlaenge + ", Hakenwinkel = " + b.Hakenwinkel.Grad);
            return 0;
        }

        public static int RefPoint_UC(string[] args)
        {
            mallpl.InitialiseWithoutDormerio();
            RefPoint_Data rp = new RefPoint_Data();
            // An L-shaped column outline, one pair of points per line.
            int[] p = { 0, 0, 600, 0, 600, 0, 600, 200, 600, 200, 250, 200, 250, 200, 250, 450, 250, 450, 0, 450, 0, 450, 0, 0 };
            for (int i = 0; i < p.Length; i += 2)
                rp.m_drawPoints.Add(new Point3D(p[i], p[i + 1], 0));
            rp.Coord_X = 300; rp.Coord_Y = 100;
            RefPoint_UC dlg = new RefPoint_UC(rp);
            if (dlg.ShowDialog() != DialogResult.OK)
            {
                Console.WriteLine("RefPoint_UC: cancelled");
                return 1;
            }
            Console.WriteLine("Referenzpunkt " + rp.Coord_X + " / " + rp.Coord_Y + " (" + rp.m_Type + ")");
            return 0;
        }
    }
}
