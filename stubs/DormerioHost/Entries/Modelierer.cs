// Host entry of 038 (precast modeller palettes): shows NPModeliererUC for one part as the host's
// view opens it (the part's list id), joins the pages' events (modified object, input functions,
// masses, position number, concrete grade, billing connection) and prints each call, and prints
// the part's values and its outline (GetGeometryPoints) when the form closes.
//   Modelierer [item | modify-item] [seconds]   items: ID_RectangleColumn ID_RectangleFoundation ID_6EdgesFoundation
//   ID_TieBeam1 ID_Girder1 ID_Board1 ID_Wall1 ID_Column ID_Foundation ID_TieBeam ID_Girder ID_Stairs ID_Wall ID_Board
// Price positions come from <TBP>Local.vpos (data/TBP, when the installer's key points at data).
using System;
using System.IO;
using Dormebex.Modelierer;
using Dormebex.Modelierer.PG_Data;
using Console = System.Console;

namespace DormerioHost
{
    static partial class Entries
    {
        public static int Modelierer(string[] args)
        {
            HostOff();
            string item = Arg(args, 0) ?? "ID_RectangleColumn";
            HostModeliererUC uc = new HostModeliererUC();
            uc.ReloadFromKataloge += (s, e) => Console.WriteLine("ReloadFromKataloge");
            return ShowPalette(uc, "Modellierer - " + item, Arg(args, 1), () =>
            {
                PickItem(uc, Arg(args, 0), uc.Select);
                Bauteil_Pages pages = ((Bauteil_Data)uc.DataClass).PagesInput;
                pages.BauteilInput.UpdateModifiedNOIObject += (s, e) => Console.WriteLine("UpdateModifiedNOIObject " + s.GetType().Name + " " + e.m_type + " create=" + e.m_createObject + " masse=" + e.m_setMasse + " geometry=" + e.m_changeGeometry);
                pages.BauteilInput.StartInputFunction += (s, e) => Console.WriteLine("StartInputFunction " + e.strInputFunction + " " + e.type);
                pages.AttributeInput.UpdateModifiedNOIObject += (s, e) => Console.WriteLine("UpdateModifiedNOIObject " + s.GetType().Name + " " + e.m_type);
                pages.AttributeInput.StartInputFunction += (s, e) => Console.WriteLine("StartInputFunction " + e.strInputFunction + " " + e.type);
                pages.AttributeInput.SetPosNr += (s, e) => Console.WriteLine("SetPosNr " + e.pos_nr);
                pages.ProductionInput.UpdateModifiedNOIObject += (s, e) => Console.WriteLine("UpdateModifiedNOIObject " + s.GetType().Name + " " + e.m_type);
                pages.ProductionInput.StartInputFunction += (s, e) => Console.WriteLine("StartInputFunction " + e.strInputFunction + " " + e.type);
                pages.ProductionInput.SetMasse += (s, e) => Console.WriteLine("SetMasse " + e.m_type);
                pages.Abrechnung.UpdateModifiedNOIObject += (s, e) => Console.WriteLine("UpdateModifiedNOIObject " + s.GetType().Name + " " + e.m_type);
                pages.Abrechnung.SetBetonguete += (s, e) => Console.WriteLine("SetBetonguete " + e.i_nr + " " + e.strBetonGuete2);
                pages.Abrechnung.SetBillingConnectionState += (s, e) => Console.WriteLine("SetBillingConnectionState " + e.i_pos_id);
                Console.WriteLine("Preispositionen: " + string.Join(" | ", Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetKurztextComboStrings()));
            }, () =>
            {
                Bauteil_Pages pages = ((Bauteil_Data)uc.DataClass).PagesInput;
                PrintValues(pages.BauteilInput, "Geometrie.");
                foreach (System.Drawing.Point p in pages.BauteilInput.GetGeometryPoints())
                    Console.WriteLine("Punkt " + p.X + " " + p.Y);
            });
        }
    }

    /// <summary>The host's selection of a part, as its view hands the list id to the palette.</summary>
    class HostModeliererUC : NPModeliererUC
    {
        public void Select(string item)
        {
            // "modify-<item>": the host changes an existing part and sets the modification mode with its id.
            if (item.StartsWith("modify-"))
            {
                ModifySelectedListItem = item.Substring(7);
                return;
            }
            m_selectedListItem = item;
            SetActualSelectedItemToUC();
        }
    }
}
