// Host entry of 038 (precast modeller palettes): shows NPModeliererUC for one part as the host's
// view opens it (the part's list id), joins the pages' events (modified object, input functions,
// masses, position number, concrete grade, billing connection) and prints each call, hands the
// part's extra attributes in (InitializeFTWZusatzAttributeArray, SetAttribute; one valid, one not)
// and prints each attribute's change (again for each part picked in the palette's selection list),
// and prints the part's values, its outline (GetGeometryPoints) and its extra attributes when the form closes.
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
                uc.HandIn = () =>
                {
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
                    // The part's extra attributes, as the host hands them in: number, name, value, valid.
                    pages.ZusatzAttrInput.InitializeFTWZusatzAttributeArray(2);
                    pages.ZusatzAttrInput.SetAttribute(0, new FTWZusatzAttribute(501, "Hersteller", "Werk Nord", true));
                    pages.ZusatzAttrInput.SetAttribute(1, new FTWZusatzAttribute(502, "Prüfzeichen", "Z-15.1-100", false));
                    for (int i = 0; i < 2; i++)
                        pages.ZusatzAttrInput.GetAttribute(i).UpdateModifiedNOIObject += (s, e) => Console.WriteLine("UpdateModifiedNOIObject " + s.GetType().Name + " " + ((FTWZusatzAttribute)s).Attribut_Nr + "=" + ((FTWZusatzAttribute)s).Attribut + " " + e.m_type);
                    uc.DLG_Ctrl.RefreshTreeAndTabPages(uc.DLG_Ctrl.SelectedTabItemIndex); // the page shown, too
                };
                uc.HandIn();
                Console.WriteLine("Preispositionen: " + string.Join(" | ", Verrechnungs_Data_Instance.FTW_Verrechnungs_Data.GetKurztextComboStrings()));
            }, () =>
            {
                Bauteil_Pages pages = ((Bauteil_Data)uc.DataClass).PagesInput;
                PrintValues(pages.BauteilInput, "Geometrie.");
                foreach (System.Drawing.Point p in pages.BauteilInput.GetGeometryPoints())
                    Console.WriteLine("Punkt " + p.X + " " + p.Y);
                for (int i = 0; i < 2; i++)
                {
                    FTWZusatzAttribute a = pages.ZusatzAttrInput.GetAttribute(i);
                    Console.WriteLine("Zusatzattribut " + a.Attribut_Nr + " " + a.Attribut_Name + "=" + a.Attribut_Value + " valid=" + a.Attribut_Valid);
                }
            });
        }
    }

    /// <summary>The host's selection of a part, as its view hands the list id to the palette.</summary>
    class HostModeliererUC : NPModeliererUC
    {
        /// <summary>The host's hand-in of its data and events to the part's pages, set once the start's part is shown.</summary>
        public Action HandIn;

        /// <summary>A pick in the selection list makes the part's pages anew (its last state read): the host hands in again.</summary>
        public override void SetActualSelectedItemToUC()
        {
            base.SetActualSelectedItemToUC();
            if (HandIn != null) HandIn();
        }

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
