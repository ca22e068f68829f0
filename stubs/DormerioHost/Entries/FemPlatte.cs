// Host entry of 011 (FEM slab palette): shows NemAll_FemPlatteUC for one element as the host's view
// (012) opens it for an element being changed (code 40 + element; the mesh has only code 12), hands
// in load cases and materials, joins the data-changed events and prints the element's values and the
// load cases when the form closes; the palette keeps its last state per element (*.dat). As 012's view,
// it hands the element's data in with 011's Set<element>AllPGData (name=value arguments change the
// element's values, e.g. Dicke=300) and reads it back with Get<element>AllPGData, printing both.
//   FemPlatte [element 1-10, 12, 14-17 | name] [seconds] [name=value ...]   elements: 1 Platte 2 Wand 3 Stuetze 4 Unterzug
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
            // The host's view hands the element in before the palette's start, which reads the layout kept under the
            // element's key (the start then sets the empty item: the element is handed in again below).
            uc.Select(element == 12 ? 12 : 40 + element);
            return ShowPalette(uc, "FEM-Platte - " + (NA_FP_Element_Type_Enum)element, Arg(args, 1), () =>
            {
                uc.AddLastfallDataToList(2, "Nutzlast", true, false, 1, 0, 0, 0, 0, 1);
                // 012's view: the host's materials, with its ids, replace the palette's list (kept in its last state).
                uc.DeleteMaterialList();
                uc.AddMaterialDataToList(1, "Stahlbeton", (int)NA_FP_Material_Type_Enum.Stahlbeton, (int)NA_FP_Material_Beton_Enum.C_25_30, (int)NA_FP_Material_Betonstahl_Enum.Bst_500_SA,
                    false, false, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                uc.AddMaterialDataToList(2, "Mauerwerk", (int)NA_FP_Material_Type_Enum.Mauerwerk, 0, 0, false, false, 0, 0, 0,
                    0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                uc.SetMaterial_LastID(2);
                uc.Select(element == 12 ? 12 : 40 + element);
                uc.Read_LastState();
                // 012's OnMaterialChanged: a changed material goes to the host's material buttons.
                Dormebex.Delegates.MaterialParamsChangedDelegate material = (s, e) => Console.WriteLine("MaterialParamsChanged " + CommonData.ExchangeMaterial.MaterialType);
                if (uc.DataClass is Platte_Data p) foreach (var a in p.Allgemein) a.MaterialParamsChangedEvent += material;
                if (uc.DataClass is Wand_Data w) foreach (var a in w.Allgemein) a.MaterialParamsChangedEvent += material;
                if (uc.DataClass is Stuetze_Data st) foreach (var a in st.Abmessungen) a.MaterialParamsChangedEvent += material;
                FemElementData(uc, element, "Set", args);
            }, () =>
            {
                FemElementData(uc, element, "Get", args);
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

        /// <summary>012's view hands the element's data in (Set&lt;element&gt;AllPGData) and reads it back
        /// (Get&lt;element&gt;AllPGData); the stand-in's element holds the palette's values, changed by the
        /// arguments name=value after the seconds. Prints the call and what comes back.</summary>
        static void FemElementData(NemAll_FemPlatteUC uc, int element, string mode, string[] args)
        {
            string name = FemDataNames[element];
            System.Reflection.MethodInfo get = typeof(NemAll_FemPlatteUC).GetMethod("Get" + name + "AllPGData");
            System.Reflection.ParameterInfo[] gp = get.GetParameters();
            object[] values = new object[gp.Length];
            for (int i = 0; i < gp.Length; i++)
                values[i] = gp[i].ParameterType.GetElementType() == typeof(string) ? "" : Activator.CreateInstance(gp[i].ParameterType.GetElementType());
            int result = (int)get.Invoke(uc, values);
            if (mode == "Set")
            {
                System.Reflection.MethodInfo set = typeof(NemAll_FemPlatteUC).GetMethod("Set" + name + "AllPGData");
                System.Reflection.ParameterInfo[] sp = set.GetParameters();
                object[] setValues = new object[sp.Length];
                Array.Copy(values, setValues, sp.Length);
                for (int a = 2; a < args.Length; a++)
                    for (int i = 0; i < sp.Length; i++)
                        if (args[a].StartsWith(sp[i].Name + "="))
                            setValues[i] = Convert.ChangeType(args[a].Substring(sp[i].Name.Length + 1), sp[i].ParameterType, System.Globalization.CultureInfo.InvariantCulture);
                values = setValues;
                gp = sp;
                result = (int)set.Invoke(uc, setValues);
            }
            string line = mode + name + "AllPGData -> " + result + ":";
            for (int i = 0; i < gp.Length; i++)
                line += " " + gp[i].Name + "=" + Convert.ToString(values[i], System.Globalization.CultureInfo.InvariantCulture);
            Console.WriteLine(line);
        }

        /// <summary>The element codes and the names of their data exchange in 011.</summary>
        static readonly System.Collections.Generic.Dictionary<int, string> FemDataNames = new System.Collections.Generic.Dictionary<int, string>
        {
            { 1, "Platte" }, { 2, "Wand" }, { 3, "Stuetze" }, { 4, "Unterzug" }, { 5, "Bruestung" }, { 6, "Aussparung" },
            { 7, "Dickenbereich" }, { 8, "Bettungsbereich" }, { 9, "Bewehrung" }, { 10, "Tragrichtung" }, { 12, "Netz" },
            { 14, "Punktlast" }, { 15, "Linienlast" }, { 16, "Flachenlast" }, { 17, "Templast" }
        };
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
