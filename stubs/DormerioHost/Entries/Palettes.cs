// Host entries of the palettes 030 (axis grid), 031 (precast connections), 032 (reinforcement group)
// and 037 (dimension lines): each shows the palette on a form as the host's palette window does,
// hands in its data, joins its events, prints them and, when the form is closed, the values left.
//   KoFeRaster [ID_Raster|ID_Ax|ID_Modify] [seconds]
//   PrefabConnection [CB_1_outer|CB_1_inner|CB_2_outer|CB_2_inner|CB_3_outer|CB_3_inner|CB_4|CF_1_only_column|CF_1|Modify] [seconds]
//   ReinfGroup [name] [label number] [seconds]
//   Masslinie [Masslinientyp_A..Masslinientyp_E] [seconds]
// With [seconds] the form closes itself after that time (for runs without a user).
// The palettes read their drawings and selection lists from <ETC>Config.Net (data/ETC here). Each starts
// and closes as the host's view starts it (ShowPalette); an item given is picked in the selection list,
// a modification mode is handed in by SetModifySelectedItemToUC.
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.KoFeRaster.Converters;
using Dormebex.KoFeRaster.PG_Data;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int ReinfGroup(string[] args)
        {
            HostOff();
            var uc = new Dormebex.ReinfGroup.NP_ReinfGroup_UC();
            uc.ValueChangeEvent += (s, e) => Console.WriteLine("ValueChangeEvent: name = " + uc.GetName() + ", label = " + uc.GetGroupLabel());
            uc.PressedSelectEvent += (s, e) => { Console.WriteLine("PressedSelectEvent: " + uc.GetUIString()); uc.SetNumberOfSelected(3); };
            uc.LoadFavoritesEvent += (s, e) => Console.WriteLine("LoadFavoritesEvent");
            return ShowPalette(uc, "Bewehrungsgruppe", Arg(args, 2), () =>
            {
                uc.EnableNotification();
                if (args.Length > 0) uc.SetName(args[0]);
                if (args.Length > 1) uc.SetGroupLabel(int.Parse(args[1]));
            }, () => Console.WriteLine("name = " + uc.GetName() + "\nlabel = " + uc.GetGroupLabel()));
        }

        public static int Masslinie(string[] args)
        {
            HostOff();
            var uc = new Dormebex.Masslinie.NPMasslinieUC();
            return ShowPalette(uc, "Maßlinie", Arg(args, 1), () => PickItem(uc, Arg(args, 0), s => uc.SelectedListItem = s),
                () => PrintValues(uc.DataClass));
        }

        public static int KoFeRaster(string[] args)
        {
            HostOff();
            var uc = new Dormebex.KoFeRaster.NP_KoFeRaster_UC();
            uc.ReloadFromKataloge += (s, e) => ResetItem(uc);
            return ShowPalette(uc, "Achsraster", Arg(args, 1), () =>
            {
                PickItem(uc, Arg(args, 0), uc.SetModifySelectedItemToUC);
                JoinKoFeRaster(uc.DataClass);
                // A favourite read replaces the data with its items and regions: the host joins the new ones.
                uc.DLG_Ctrl.BaseDLG_RestoreLayout += (s, adc) => JoinKoFeRaster(adc);
            }, () => PrintValues(uc.DataClass));
        }

        /// <summary>The host checks and makes the axis labels of the axis and raster entries and hears their edits.</summary>
        static void JoinKoFeRaster(AllDataBaseClass data)
        {
            var raster = data as KoFeRaster_Data_Raster;
            var ax = data as KoFeRaster_Data_Ax;
            if (ax != null)
            {
                ax.PagesInput.PagesItem.InputStrgIsCorrect += CheckAxisLabel;
                ax.PagesInput.PagesItem.CreateLabelingString += CreateAxisLabel;
                ax.PagesInput.PagesItem.OnUpdateModifiedAx += (s, e) => Console.WriteLine("OnUpdateModifiedAx");
            }
            foreach (KoFeRaster_Item_Raster item in raster == null ? new KoFeRaster_Item_Raster[0] : new[] { raster.PagesInput.PagesItem_X, raster.PagesInput.PagesItem_Y })
            {
                item.InputStrgIsCorrect += CheckAxisLabel;
                item.CreateLabelingString += CreateAxisLabel;
                item.OnUpdateModifiedRaster += (s, e) => Console.WriteLine("OnUpdateModifiedRaster");
                JoinRegion(item);
            }
        }

        /// <summary>The region's own edits (Anzahl Felder, Achsabstand) reach the host as the item's do.</summary>
        static void JoinRegion(KoFeRaster_Item_Raster item)
        {
            item.RasterRegionProperty.OnUpdateModifiedRaster += (s, e) => Console.WriteLine("OnUpdateModifiedRaster region " + item.AxDircetType
                + ": Anzahl = " + item.RasterRegionProperty.RasterPitchNumber + ", Abstand = " + item.RasterRegionProperty.RasterPitchWidth);
        }

        public static int PrefabConnection(string[] args)
        {
            HostOff();
            var uc = new Dormebex.PrefabConnection.TalmeNex();
            uc.ReloadFromKataloge += (s, e) => ResetItem(uc);
            return ShowPalette(uc, "Fertigteilverbindung", Arg(args, 1), () => PickItem(uc, Arg(args, 0), uc.SetModifySelectedItemToUC),
                () => PrintValues(uc.DataClass));
        }

        /// <summary>A label fits its format: numbers or capital letters, region and axis parted by a dot.</summary>
        static void CheckAxisLabel(object sender, CheckingInputs_EventArgs e)
        {
            string[] parts = AxisLabelParts(e.m_Format);
            string[] text = (e.m_InputString ?? "").Split('.');
            e.m_IsOK = text.Length == parts.Length;
            for (int i = 0; e.m_IsOK && i < parts.Length; i++)
                e.m_IsOK = System.Text.RegularExpressions.Regex.IsMatch(text[i], parts[i] == "1" ? "^[0-9]+$" : "^[A-Z]+$");
            Console.WriteLine("InputStrgIsCorrect " + e.m_Format + " \"" + e.m_InputString + "\" -> " + e.m_IsOK);
        }

        /// <summary>Makes the first label of a format from the start values (region, axis; 0 = first).</summary>
        static void CreateAxisLabel(object sender, CreateLabelingString_EventArgs e)
        {
            string[] parts = AxisLabelParts(e.m_Format);
            int[] start = parts.Length == 1 ? new[] { e.m_StartValue2 } : new[] { e.m_StartValue1, e.m_StartValue2 };
            for (int i = 0; i < parts.Length; i++)
                parts[i] = parts[i] == "1" ? Math.Max(1, start[i]).ToString() : ((char)('A' + Math.Max(1, start[i]) - 1)).ToString();
            e.m_FinalStrg = string.Join(".", parts);
            Console.WriteLine("CreateLabelingString " + e.m_Format + " -> " + e.m_FinalStrg);
        }

        static string[] AxisLabelParts(eLabeling_Format format)
        {
            switch (format)
            {
                case eLabeling_Format.numberReg_numberAx: return new[] { "1", "1" };
                case eLabeling_Format.numberReg_letterAx: return new[] { "1", "A" };
                case eLabeling_Format.letterAx: return new[] { "A" };
                case eLabeling_Format.letterReg_letterAx: return new[] { "A", "A" };
                case eLabeling_Format.letterReg_numberAx: return new[] { "A", "1" };
                default: return new[] { "1" };
            }
        }

    }
}
