// Host entry for 007's active graphic: shows AktiveGrafik_UC on a form with the sample configuration
// data/ETC/Config.Net/AktiveGrafik, hands in the values of its groups and prints its events.
// Start: mono DormerioHost.exe AktiveGrafik [configuration folder or ""] [group to activate, e.g. S_Breite]
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Dormebex.Nem_AktiveGrafik.AktiveGrafik;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int AktiveGrafik(string[] args)
        {
            string dir = Arg(args, 0) ?? Path.Combine(DataDir(), "ETC", "Config.Net", "AktiveGrafik");
            var values = new Dictionary<string, string> { { "S_Breite", "2400" }, { "S_Hoehe", "1500" }, { "S_Oeffnung", "500" }, { "S_Dicke", "200" } };
            string active = null;

            AktiveGrafik_UC uc = new AktiveGrafik_UC { Dock = DockStyle.Fill };
            uc.LoadKonfigurationFuerAktiveGrafik(Path.Combine(dir, "GUI_Svg_Config.xml"), dir);
            uc.InitialisierenAktiveGrafik();
            Action<string> show = name => { foreach (string svg in new[] { "Ansicht", "Schnitt" })
                    uc.UpdateTextInActiveGraphic(svg, "T" + name.Substring(1), values[name], name); };
            foreach (string name in values.Keys)
                show(name);

            uc.InfoIfExistGroupObject += name => values.ContainsKey(name);
            uc.AktivierenGewSatzInPG += (ref string name) => Console.WriteLine("AktivierenGewSatzInPG " + name);
            uc.GroupObjectIsClicked += name => { Console.WriteLine("GroupObjectIsClicked " + name); return 0; };
            uc.WertFuerGroupObject += (ref string name) => { active = name; Console.WriteLine("WertFuerGroupObject " + name + " -> " + values[name]); return values[name]; };
            uc.GroupObjectEditBoxSchliesen += (ref string wert) =>
            {
                Console.WriteLine("GroupObjectEditBoxSchliesen " + active + " = " + wert);
                values[active] = wert;
                show(active);
                uc.AgView.Refresh();
            };
            uc.MausklickKoord += (x, y) => { Console.WriteLine("MausklickKoord " + x + " " + y); return 0; };
            uc.CheckBoxValueInPropertyGridChange += (ref string id, ref string wert) => Console.WriteLine("CheckBoxValueInPropertyGridChange " + id + " = " + wert);
            uc.ZoomMausUp += () => Console.WriteLine("ZoomMausUp");

            Form form = new Form { Text = "AktiveGrafik_UC - " + dir, ClientSize = new System.Drawing.Size(640, 440) };
            form.Controls.Add(uc);
            form.Shown += (s, e) =>
            {
                uc.DrawPictureInGraphic(uc.InitName, uc.InitDDName);
                if (args.Length > 1)
                    uc.GroupObjectSuchenUndAktivieren(args[1]);
            };
            Application.Run(form);
            foreach (var v in values)
                Console.WriteLine(v.Key + " = " + v.Value);
            return 0;
        }
    }
}
