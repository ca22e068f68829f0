// Host entries of the reinforcement palettes 024 (circular area and spiral; host half 023) and 029
// (bars by bending shape or free form; host half 028). Each shows the palette on a form as the host's
// palette view does, starts it as the view's OnCreate and InitDialog would, joins its events, prints
// what it hands on and, when the form is closed, what the host would create from it.
//   CircAreaReinf [circ|spiral|modify-circ|modify-spiral] [contour length] [seconds]
//   FFBew2000 [Stabform_Form1..Stabform_Form10|Modification] [used mark numbers, e.g. 1,2] [seconds]
//     (list items by bar type; Stabform_Form5 is the free form, the others bending shapes)
// With [seconds] the form closes itself after that time (for runs without a user). Each palette starts
// and closes as the host's view starts it (ShowPalette); an item given is picked in the selection list
// (without one the palette keeps the item its start chose), the modification mode is handed in.
using System;
using System.ComponentModel;
using System.IO;
using System.Windows.Forms;
using Dormebex.CircAreaReinf;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int CircAreaReinf(string[] args)
        {
            HostOff();
            string mode = Arg(args, 0);
            bool modify = mode != null && mode.StartsWith("modify-");
            bool spiral = mode != null && mode.EndsWith("spiral");
            // The host's current value 40, which 024 and 029 read as the current bar diameter.
            Dormebex.Interfaces.NemAll_DataResource.rrstwp_C_(40, 12.0);
            var uc = new NP_CircAreaPropUC();
            int nextMark = 1;
            return ShowPalette(uc, spiral ? "Wendelbewehrung" : "Kreisflächenbewehrung", Arg(args, 2), () =>
            {
                if (mode != null) PickItem(uc, spiral ? "NP_Spiral_Item1" : "NP_CircAreaReinf_Item1", s => uc.SelectedListItem = s);
                // CNPCAR_View_InitDialog: modify flag and type, the three event joins, update without notification.
                uc.ModifyState = modify;
                if (modify && spiral) uc.SpiralActive = true;
                else if (modify) uc.CircAreaActive = true;
                uc.ValueChangedEvent += (s, e) =>
                {
                    Console.WriteLine("ValueChangedEvent: RecalcGeometry=" + e.RecalcGeometry + " ReinfTypeChanged=" + e.ReinfTypeChanged
                        + " CreateCircularReinf=" + e.CreateCircularReinf + " CreateSpiralReinf=" + e.CreateSpiralReinf);
                    PrintCircAreaGeometry(uc);
                };
                uc.GetStartMarkNumber += (s, e) =>
                {
                    // The host hands back the next free mark number, without notifying again.
                    Console.WriteLine("GetStartMarkNumber -> " + nextMark);
                    bool disabled = uc.NotificationDisabled;
                    uc.NotificationDisabled = true;
                    if (uc.CircAreaActive) uc.GetCircAreaCrossSectionDataObject().StartPosition = nextMark++;
                    uc.NotificationDisabled = disabled;
                };
                uc.DLG_Ctrl.UpdateAllActiveElementInGraphic_DlgData += (s, e) => Console.WriteLine("UpdateAllActiveElementInGraphic_DlgData");
                uc.NotificationDisabled = true;
                if (modify) uc.SetActualSelectedItemToUC();
                uc.NotificationDisabled = false;
                // The contour the user picked: its length goes to the circular area data.
                double length = double.Parse(Arg(args, 1) ?? "1000", System.Globalization.CultureInfo.InvariantCulture);
                Console.WriteLine("SetGeometryLength " + length);
                uc.SetGeometryLength(length);
                PrintCircAreaGeometry(uc);
            }, () =>
            {
                // CNPCAR_View_FinishTheCAR_LinesAtsCurrCompPath: what the host creates.
                if (uc.CircAreaActive) Console.WriteLine("CreateCAR");
                if (uc.SpiralActive) Console.WriteLine("CreateSpiral");
                PrintValues(uc.DataClass);
            }, false);
        }

        public static int FFBew2000(string[] args)
        {
            HostOff();
            Dormebex.Interfaces.NemAll_DataResource.rrstwp_C_(40, 12.0);
            var used = new System.Collections.Generic.List<int>();
            foreach (string n in (Arg(args, 1) ?? "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries)) used.Add(int.Parse(n));
            var uc = new Dormebex.NP_FFBew2000.NP_FFBew2000_UC();
            // RegisterDialogEvents' join of the options button, before the palette's load, which enables the button only then.
            uc.OptionenButtonPush += (s, e) => Console.WriteLine("OptionenButtonPush");
            return ShowPalette(uc, "Biegeform", Arg(args, 2), () =>
            {
                PickItem(uc, Arg(args, 0), s => uc.SelectedListItem = s);
                // RegisterDialogEvents and RegisterPositionEvents: the values the palette hands on.
                uc.SetBendingformToInputFunktion += (s, e) => Console.WriteLine("SetBendingformToInputFunktion " + s);
                uc.InfoAboutModificationsTyp_DlgData += (s, e) => { e.CreatModificationModus = false; Console.WriteLine("InfoAboutModificationsTyp_DlgData"); };
                uc.DLG_Ctrl.UpdateAllActiveElementInGraphic_DlgData += (s, e) => uc.DLG_Ctrl.InitAllActiveValueInGraphic();
                uc.DLG_Ctrl.UpdateNOIObject_DlgData += (s, e) => Console.WriteLine("UpdateNOIObject_DlgData");
                uc.MainSelectionChanged += (s, e) => Console.WriteLine("MainSelectionChanged");
                var data = (Dormebex.NP_FFBew2000.PG_FFBew2000_Data)uc.DLG_Ctrl.DataClass;
                Dormebex.Delegates.InfoIfMarkNumberExist_DlgData_Delegate markExists = (s, e) =>
                {
                    e.MarkNumberExist = used.Contains(e.MarkNumber);
                    Console.WriteLine("InfoIfMarkNumberExist " + e.MarkNumber + " -> " + e.MarkNumberExist);
                };
                Dormebex.NP_FFBew2000.InitializeForSchenkel_Delegate initLeg = (s, e) => Console.WriteLine("InitializeAufbiegungDlg leg " + e.index);
                Dormebex.NP_FFBew2000.AufbiegungDlgForSchenkel_Delegate bentLeg = (s, e) => Console.WriteLine("AufbiegungDlgForSchenkel leg " + e.index + " length " + e.laenge + " height " + e.hoehe);
                // RegisterPositionEvents, at the start and again for the positions a form or item switch builds;
                // each handler is removed before it is added: one subscription per event.
                Action joinPositions = () =>
                {
                    Dormebex.NP_FFBew2000.PG_FFBew2000Tabs tabs = ((Dormebex.NP_FFBew2000.PG_FFBew2000_Data)uc.DLG_Ctrl.DataClass).FFBew2000Tabs;
                    for (int i = 0; i < tabs.Position.Length; i++)
                    {
                        Join(tabs.Position[i]);
                        Join(tabs.PositionExtended[i]);
                        var free = tabs.Position[i] as Dormebex.NP_FFBew2000.PG_BewFreieForm_Data;
                        var exp = tabs.Position[i] as Dormebex.NP_FFBew2000.PG_BewExpForm_Data;
                        if (exp != null) { exp.InfoIfMarkNumberExist_DlgData -= markExists; exp.InfoIfMarkNumberExist_DlgData += markExists; }
                        if (free != null)
                        {
                            free.InfoIfMarkNumberExist_DlgData -= markExists;
                            free.InfoIfMarkNumberExist_DlgData += markExists;
                            Join(free.Schenkel);
                            Join(free.Ecke);
                            free.Schenkel.InitializeAufbiegungDlgEvent -= initLeg;
                            free.Schenkel.InitializeAufbiegungDlgEvent += initLeg;
                            free.Schenkel.AufbiegungDlgForSchenkelEvent -= bentLeg;
                            free.Schenkel.AufbiegungDlgForSchenkelEvent += bentLeg;
                        }
                    }
                };
                joinPositions();
                uc.SetBendingformToInputFunktion += (s, e) => joinPositions();
                uc.ComboBox_Selection.SelectedIndexChanged += (s, e) => joinPositions();
                // The view's first update: every value goes to the host once.
                data.SendAllValuesToDormerio();
            }, () => PrintValues(uc.DataClass));
        }

        /// <summary>The host's ChangeValueInPG: prints each value handed on and accepts it (0); removed before it is added.</summary>
        static void Join(Dormebex.DordaVik.PG_Data.PG_DynamicBaseClass data)
        {
            if (data != null)
            {
                data.ChangeValueInPG -= Changed;
                data.ChangeValueInPG += Changed;
            }
        }

        static void Changed(object s, ChangeValueInPGEventArgs e) { Console.WriteLine("ChangeValueInPG " + e.PropertyName + " = " + e.sValue); }

        static void PrintCircAreaGeometry(NP_CircAreaPropUC uc)
        {
            if (uc.CircAreaActive)
            {
                NP_CircAreaCrossSectionData cs = uc.GetCircAreaCrossSectionDataObject();
                Console.WriteLine("  bars = " + cs.PlacementNumber + ", pitch = " + cs.PlacementDistance + ", offsets = "
                    + cs.MarginOffsetStartValue + "/" + cs.MarginOffsetEndValue + ", cm2/m = " + Math.Round(cs.PlacementReinfExtent, 2));
            }
            else if (uc.SpiralActive)
            {
                NP_SpiralCrossSectionData sp = uc.GetSpiralCrossSectionDataObject();
                Console.WriteLine("  spiral d = " + sp.BarDiameter + ", pitch = " + sp.GeneralPitch + ", loops = "
                    + (sp.LoopsAtStart ? sp.NumberOfLoopsAtStart : 0) + "/" + (sp.LoopsAtEnd ? sp.NumberOfLoopsAtEnd : 0));
            }
        }
    }
}
