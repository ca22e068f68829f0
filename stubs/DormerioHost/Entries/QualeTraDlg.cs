// Host entries of the reinforcement palettes 035 (gable roof), 025 (bar display), 036 (placement
// display), 034 (modify a bar placement, as 033's view drives it) and 027 (precast column and
// opening edge, as 026's view drives it): each shows the palette on a form as the host's palette
// window does, hands in its data, joins its events, prints them and, when the form is closed, the
// values left.
//   Satteldach [bottom height135 height246 slopeLeft slopeRight] [seconds]
//   EisendarstModif [round: true|false] [seconds]
//   VerlegedarstModif [placements] [seconds]
//   RVerlegung [general|rotation] [placement length (general) or angle (rotation)] [seconds]
//   FFBauteil [Stuetze3|Randeinf] [placement from] [placement to] [seconds]
// With [seconds] the form closes itself after that time (for runs without a user).
using System;
using Dormebex.Delegates;
using Dormebex.QualeTra.NP_Satteldach;
using Dormebex.QualeTraDlg;
using Dormebex.QualeTraDlg.Bt_Stuetze3;
using Dormebex.QualeTraDlg.Eisendarst_Modif;
using Dormebex.QualeTraDlg.RVerlegung_Modif;
using Dormebex.QualeTraDlg.Verlegedarst_Modif;
using Dormebex.SyvoLix.Descriptor;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int Satteldach(string[] args)
        {
            HostOff();
            var uc = new NP_Satteldach_UC();
            HostFunctionButton(uc);
            Action print = () => Console.WriteLine("Unterkante = " + uc.GetBottomHeight() + "\nHoehe135 = " + uc.GetHeight135()
                + "\nHoehe246 = " + uc.GetHeight246() + "\nNeigung_links = " + uc.GetLeftSlope() + "\nNeigung_rechts = " + uc.GetRightSlope()
                + "\nFirsthoehe = " + uc.GetIndividualHeight());
            return ShowPalette(uc, "Satteldach", Arg(args, 5), () =>
            {
                // The host writes its own values without starting input steps, then lets the
                // palette's edits and row selections through (SendFunctionMessage 42, 1024 + step).
                uc.SetIgnorePGDataChanged(true);
                if (args.Length >= 5)
                {
                    uc.SetBottomHeight(double.Parse(args[0]));
                    uc.SetHeight135(double.Parse(args[1]));
                    uc.SetHeight246(double.Parse(args[2]));
                    uc.SetLeftSlope(double.Parse(args[3]));
                    uc.SetRightSlope(double.Parse(args[4]));
                }
                uc.PG_Refresh();
                uc.SetIgnorePGDataChanged(false);
                uc.SetIgnorePGSelectedItemChanged(false);
                uc.PG_FirstItem();
            }, print);
        }
    
        public static int EisendarstModif(string[] args)
        {
            HostOff();
            var uc = new NP_EisendarstModif_UC();
            HostFunctionButton(uc);
            return ShowPalette(uc, "Eisendarstellung", Arg(args, 1), () =>
            {
                var data = (PG_EisendarstModif)uc.DataClass;
                data.Eisen[0].ChangeSvgFileEvent += (s, svg) => Console.WriteLine("ChangeSvgFileEvent: " + svg);
                // The data class has set the entry's drawing: the host redraws the graphic with it.
                data.Eisen[0].ChangeSvgFileEvent += (s, svg) => uc.DLG_Ctrl.RefreshPictureByActualTabItem();
                // As the host's views, its value is handed in once the events are joined; without an argument
                // the display the palette starts with (its last state, read before the join), so it is drawn.
                data.Eisen[0].RundEckig = Arg(args, 0) != null ? bool.Parse(args[0]) : data.Eisen[0].RundEckig;
            }, () => PrintValues(uc.DataClass));
        }

        public static int VerlegedarstModif(string[] args)
        {
            HostOff();
            var uc = new NP_VerlegedarstModif_UC();
            return ShowPalette(uc, "Verlegungsdarstellung", Arg(args, 1), () =>
            {
                // The palette makes its data without placements: the host hands in one entry a placement.
                var data = new PG_VerlegedarstModif();
                data.Realloc_VerlegedarstModif_Data(int.Parse(Arg(args, 0) ?? "1"));
                foreach (PG_Verlegedarst_Modif v in data.Verlege)
                {
                    v.ChangeToBeliebige += (s, e) => Console.WriteLine("ChangeToBeliebige");
                    v.ChangeToGeklappt += (s, e) => Console.WriteLine("ChangeToGeklappt");
                }
                // The host's own data, not read over by the last state (whose lock setters would lock the rows).
                uc.RefreshDataClass(data);
            }, () => PrintValues(uc.DataClass));
        }

        public static int RVerlegung(string[] args)
        {
            HostOff();
            var uc = new NP_RVerlegungUC();
            return ShowPalette(uc, "Verlegung modifizieren", Arg(args, 2), () =>
            {
                // As 033's view: the list item picks the tab, then the placement is handed in.
                PickItem(uc, Arg(args, 0), s => uc.SelectedListItem = s);
                var data = (RVerl_Modif_Dlg_Data)uc.DLG_Ctrl.DataClass;
                data.InitDataClassDelegats();
                foreach (RVerlModif_General g in data.Data_ModifGeneral)
                {
                    g.UpdateBarsLinearPlacement_DlgData += (s, e) => Console.WriteLine("UpdateBarsLinearPlacement: Anzahl = " + g.StabAnzahl + ", Abstand = " + g.StabAbstand + ", As = " + g.AsAmMeter);
                    g.UpdateInputNextLinearPlacement_DlgData += (s, e) => Console.WriteLine("UpdateInputNextLinearPlacement");
                    g.InitPlacementLength(double.Parse(Arg(args, 1) ?? "3000"));
                    g.SetIsInitialisiert(true);
                }
                // 033's view hands the first rotation row the placement's angle in degrees (bvx) and reads the rotation rows.
                data.Data_ModifRotation[0].InitPlacementAngle(double.Parse(Arg(args, 1) ?? "90"));
                foreach (RVerlModif_Rotation r in data.Data_ModifRotation)
                {
                    r.UpdateBarsLinearPlacement_DlgData += (s, e) => Console.WriteLine("UpdateBarsLinearPlacement: Anzahl = " + r.StabAnzahl + ", Winkel = " + r.DeltaWinkel
                        + ", Randwinkel = " + r.RandWinkelAnfang + " / " + r.RandWinkelEnde + ", As = " + r.AsAmGrad);
                    r.UpdateInputNextLinearPlacement_DlgData += (s, e) => Console.WriteLine("UpdateInputNextLinearPlacement");
                    r.SetIsInitialisiert(true);
                }
                uc.Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
                // As 033's view after handing its data in: the values are written into the graphic.
                uc.DLG_Ctrl.InitAllActiveValueInGraphic();
            }, () => PrintValues(uc.DataClass));
        }

        public static int FFBauteil(string[] args)
        {
            HostOff();
            var uc = new NP_FFBauteilUC();
            uc.SetActualFFBauteil_DlgData += (s, e) => Console.WriteLine("SetActualFFBauteil_DlgData");
            return ShowPalette(uc, "Fertigteil-Bewehrung", Arg(args, 3), () =>
            {
                // As 026's view: the list item picks the component, then the view hands in its
                // placement range and listens for cage and placement updates.
                PickItem(uc, Arg(args, 0), s => uc.SelectedListItem = s);
                var data = (AllPG_Data)uc.DLG_Ctrl.DataClass;
                data.UpdateReinforcementCage += (s, e) => Console.WriteLine("UpdateReinforcementCage");
                var stuetze = data as Bt_Stuetze3_Dlg_Data;
                if (stuetze != null)
                {
                    stuetze.Params_Dlg_3DPlacement.UpdateReinf3DPlacement_DlgData += (s, e) => Console.WriteLine("UpdateReinf3DPlacement: " + e.PlacmntFrom + " .. " + e.PlacmntTo);
                    stuetze.Eigensch_Dlg_BLage.Params_Dlg_LaengBew.Placement_From = double.Parse(Arg(args, 1) ?? "0");
                    stuetze.Eigensch_Dlg_BLage.Params_Dlg_LaengBew.Placement_To = double.Parse(Arg(args, 2) ?? "3000");
                    uc.Palette_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.Refresh();
                }
                // 026's view keeps the placement range in the 3D placement (CNP_FFBauteil_View_UpdateReinf3DPlacement_DlgData): the host's range goes
                // there too, for the opening edge the only range; the bars' range edits follow it.
                var rand = data as Dormebex.QualeTraDlg.BewRandEinf.BewRandEinf_Data;
                if (rand != null)
                    rand.PG_3DPlacement.UpdateReinf3DPlacement_DlgData += (s, e) => Console.WriteLine("UpdateReinf3DPlacement: " + e.PlacmntFrom + " .. " + e.PlacmntTo);
                Dormebex.SyvoLix.PG_Data.PG_Reinforcement3DPlacement placement = stuetze != null ? stuetze.Params_Dlg_3DPlacement : rand.PG_3DPlacement;
                placement.PlacmntFrom = double.Parse(Arg(args, 1) ?? "0");
                placement.PlacmntTo = double.Parse(Arg(args, 2) ?? "3000");
                if (stuetze != null)
                    data.UpdateReinforcementCage += (s, e) =>
                    {
                        var bars = stuetze.Eigensch_Dlg_BLage.Params_Dlg_LaengBew;
                        if (placement.PlacmntFrom != bars.Placement_From) placement.PlacmntFrom = bars.Placement_From;
                        if (placement.PlacmntTo != bars.Placement_To) placement.PlacmntTo = bars.Placement_To;
                    };
            }, () => PrintValues(uc.DataClass));
        }
    }
}
