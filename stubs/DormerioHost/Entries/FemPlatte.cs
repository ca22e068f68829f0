// Host entry of 011 (FEM slab palette): shows NemAll_FemPlatteUC for one element as the host's view
// (012) opens it for an element being changed (code 40 + element; the mesh has only code 12), hands
// in load cases and materials, joins the data-changed events and prints the element's values and the
// load cases when the form closes; the palette keeps its last state per element (*.dat).
//   FemPlatte [element 1-17 | name] [seconds]   elements: 1 Platte 2 Wand 3 Stuetze 4 Unterzug
//   5 Bruestung 6 Aussparung 7 Dickenb 8 Bettungsb 9 Bewehrung 10 Tragrichtung 12 Netz 14 Punktlast
//   15 Linienlast 16 Flaechenlast 17 Templast
// The host's input functions (Allg2000FC, a native DLL) are not stood in: a call to one is printed.
using System;
using Dormebex.NemAll_FemPlatte;
using Console = System.Console;
using Material = Dormebex.NemAll_FemPlatte.Console;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int FemPlatte(string[] args)
        {
            HostOff();
            string arg = Arg(args, 0) ?? "1";
            int element = int.TryParse(arg, out int n) ? n : (int)Enum.Parse(typeof(NA_FP_Element_Type_Enum), arg, true);
            var uc = new HostFemPlatteUC();
            return ShowPalette(uc, "FEM-Platte - " + (NA_FP_Element_Type_Enum)element, Arg(args, 1), () =>
            {
                uc.AddLastfallDataToList(2, "Nutzlast", true, false, 1, 0, 0, 0, 0, 1);
                uc.AddMaterialDataToList(0, "Mauerwerk", (int)NA_FP_Material_Type_Enum.Mauerwerk, 0, 0, false, false, 0, 0, 0,
                    0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                CommonData.SetNewIDsForMaterials();
                uc.Select(element == 12 ? 12 : 40 + element);
                uc.Read_LastState();
                // 012's OnMaterialChanged: a changed material goes to the host's material buttons.
                Dormebex.Delegates.MaterialParamsChangedDelegate material = (s, e) => Console.WriteLine("MaterialParamsChanged " + CommonData.ExchangeMaterial.MaterialType);
                if (uc.DataClass is Platte_Data p) foreach (var a in p.Allgemein) a.MaterialParamsChangedEvent += material;
                if (uc.DataClass is Wand_Data w) foreach (var a in w.Allgemein) a.MaterialParamsChangedEvent += material;
                if (uc.DataClass is Stuetze_Data st) foreach (var a in st.Abmessungen) a.MaterialParamsChangedEvent += material;
            }, () =>
            {
                PrintValues(uc.DataClass);
                for (int i = 0; i < Lastfalls.Count(); i++)
                    Console.WriteLine("Lastfall " + Lastfalls.GetAt(i).ID + " " + Lastfalls.GetAt(i).Name);
                for (int i = 0; i < CommonData.Material_Collection.Collection.Count; i++)
                    Console.WriteLine("Material " + ((Material)CommonData.Material_Collection.Collection[i]).MatID
                        + " " + ((Material)CommonData.Material_Collection.Collection[i]).Name);
                // 012's OnClose: Closing, then (ShowPalette) Palette_UserControl_Close.
                uc.Closing();
            });
        }
    }

    /// <summary>The host's selection of an element, as its view hands the code to the palette.</summary>
    class HostFemPlatteUC : NemAll_FemPlatteUC
    {
        public void Select(int code)
        {
            m_selectedListItem = code.ToString();
            try { SetActualSelectedItemToUC(); }
            catch (DllNotFoundException e) { Console.WriteLine("host input function: " + e.Message); Palette_Ctrl.Show(); }
        }
    }
}
