// Host entry for 015's dialog frame: opens a BaseFormDlg (BaseDLG_Ctrl inside) on a small wall data
// class with two entries, linked to the sample active graphic data/ETC/Config.Net/AktiveGrafik, and
// prints the values the user leaves on OK (nothing on Cancel).
// Start: mono DormerioHost.exe DordaVik [configuration folder or ""]
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.PropertyGrid.Attribut;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int DordaVik(string[] args)
        {
            string dir = Arg(args, 0) ?? Path.Combine(DataDir(), "ETC", "Config.Net", "AktiveGrafik");
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();

            // The host's window, which a dialog without saved placement fills.
            BaseFormDlg.SetDormerioRect(100, 520, 50, 690);
            HostWandDlg dlg = new HostWandDlg(dir, new HostWandDaten());
            if (dlg.ShowDialog() != DialogResult.OK)
            {
                Console.WriteLine("DordaVik: cancelled");
                return 1;
            }
            HostWandDaten data = (HostWandDaten)dlg.m_Data;
            Console.WriteLine("Breite = " + data.Ansicht.Breite);
            Console.WriteLine("Hoehe = " + data.Ansicht.Hoehe);
            Console.WriteLine("Oeffnung = " + data.Ansicht.Oeffnung);
            Console.WriteLine("Dicke = " + data.Schnitt.Dicke);
            return 0;
        }
    }

    /// <summary>The host's dialog: the frame with its paths set to the host's data folder.</summary>
    class HostWandDlg : BaseFormDlg
    {
        public HostWandDlg(string configPath, AllDataBaseClass data)
            : base("DormerioHost\\DordaVik", configPath, "GUI_Svg_Config.xml")
        {
            m_Data = data;
            DialogName = "Wand";
        }

        protected override void InitializePaths(string EndPartOfRegistryPath, string EndPartSvgFilesPath, string ConfigFileName)
        {
            base.InitializePaths(EndPartOfRegistryPath, "", ConfigFileName);
            m_ConfigurationPath = EndPartSvgFilesPath;
            m_ConfigurationXMLFile = Path.Combine(EndPartSvgFilesPath, ConfigFileName);
        }

        protected override void SetAdditionalParameters_Load()
        {
            // All drawings of the configuration; the frame shows the one of the selected entry.
            baseDLG_Ctrl1.GrafikInitialisation(m_ConfigurationXMLFile, m_ConfigurationPath, m_StrTable);
            base.SetAdditionalParameters_Load();
            baseDLG_Ctrl1.InitAllActiveValueInGraphic();
        }
    }

    public class HostWandDaten : AllDataBaseClass
    {
        public HostWandDaten() { Ansicht = new HostWandAnsicht(); Schnitt = new HostWandSchnitt(); }

        [Browsable(true), PropertyOrder(1), PropertySvg(ActiveSvgFile = "Ansicht")]
        public HostWandAnsicht Ansicht { get; set; }

        [Browsable(true), PropertyOrder(2), PropertySvg(ActiveSvgFile = "Schnitt")]
        public HostWandSchnitt Schnitt { get; set; }
    }

    public class HostWandAnsicht : PG_BaseClass
    {
        [Browsable(true), PropertyOrder(1), Dormebex.PropertyGrid.Attribut.DisplayName("Breite"),
         PropertySvg(SvgId = "S_Breite", ActiveSvgFile = "Ansicht", SvgEditable = true),
         PropertyTextActive(SvgFileID = "Ansicht", ActiveTextID = "T_Breite")]
        public double Breite { get; set; } = 2400;

        [Browsable(true), PropertyOrder(2), Dormebex.PropertyGrid.Attribut.DisplayName("Höhe"),
         PropertySvg(SvgId = "S_Hoehe", ActiveSvgFile = "Ansicht", SvgEditable = true),
         PropertyTextActive(SvgFileID = "Ansicht", ActiveTextID = "T_Hoehe")]
        public double Hoehe { get; set; } = 1500;

        [Browsable(true), PropertyOrder(3), Dormebex.PropertyGrid.Attribut.DisplayName("Öffnung"),
         PropertySvg(SvgId = "S_Oeffnung", ActiveSvgFile = "Ansicht", SvgEditable = true),
         PropertyTextActive(SvgFileID = "Ansicht", ActiveTextID = "T_Oeffnung")]
        public double Oeffnung { get; set; } = 500;
    }

    public class HostWandSchnitt : PG_BaseClass
    {
        [Browsable(true), PropertyOrder(1), Dormebex.PropertyGrid.Attribut.DisplayName("Dicke"),
         PropertySvg(SvgId = "S_Dicke", ActiveSvgFile = "Schnitt", SvgEditable = true),
         PropertyTextActive(SvgFileID = "Schnitt", ActiveTextID = "T_Dicke")]
        public double Dicke { get; set; } = 200;
    }
}
