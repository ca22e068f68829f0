/*
 * Forwards calls from a native-style view structure to the WinForms user control it hosts, so that
 * code holding only a MivoZo_View pointer can read and edit that control's data. Nearly every
 * method reads the control site from b->groundPlate, resolves it to a Control through GetControl,
 * casts it to NemAll_FemPlatteUC and then forwards its arguments or returns the control's result,
 * so that one hosted control is the shared state behind all of them. The wrappers cover
 * per-element geometry point lists, property-grid and help-ID settings, and typed accessors for
 * the palette's DLG_Ctrl.DataClass. Two helpers zero and release fields of a
 * PROPERTYPALETTE_POINT_HIGHLIGHT through raw byte offsets. OnMaterialChanged dispatches on the
 * exchanged material type to the matching EnableButtonsFor helper.
 */
using System;
using System.Runtime.InteropServices;

using Microsoft.VisualC.MFC;
using System.Windows.Forms;

using Dormebex.DordaVik;
using Dormebex.DordaVik.UserControls;
using Dormebex.NemAll_FemPlatte;

namespace MivoZo
{
    internal static unsafe partial class Module1
    {
        /// <summary>
        /// Returns the number of geometry points the control holds for the Tragrichtung element at
        /// index ielem; the count comes entirely from the control, and this wrapper does no range
        /// check on ielem.
        /// </summary>
        internal static int Tragrichtung_GetGeoPointCount(MivoZo_View* b, int ielem)
        {
            // groundPlate is the only link from the view to the managed control, and every
            // control-reading method here starts from it, so the site must exist before any of
            // them is called.
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            // A null site gives a null port and GetControl is not called; the cast on the next
            // line passes null through, and the member call on it then throws
            // NullReferenceException, so callers get an exception rather than a default value.
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            // The cast throws InvalidCastException if the site hosts a control that is not a
            // NemAll_FemPlatteUC; the same holds for every method below.
            return ((NemAll_FemPlatteUC)port).Tragrichtung_GetGeoPointCount(ielem);
        }

        /// <summary>
        /// Removes all Tragrichtung points of element ielem. Together with AddGeoPoint this lets a
        /// caller rebuild the point list from scratch: clear first, then add each point in order.
        /// </summary>
        internal static void Tragrichtung_ClearGeoPoints(MivoZo_View* b, int ielem)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Tragrichtung_ClearGeoPoints(ielem);
        }

        /// <summary>
        /// U1 marshals the bool result as a single byte for native callers; the value is whatever
        /// the control's Tragrichtung_SetGeoPoint reports after overwriting point number index of
        /// element ielem.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        internal static bool Tragrichtung_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).Tragrichtung_SetGeoPoint(ielem, index, x, y);
        }

        /// <summary>
        /// Appends a point after the existing ones; unlike the setter it takes no index and reports
        /// no success value.
        /// </summary>
        internal static void Tragrichtung_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Tragrichtung_AddGeoPoint(ielem, x, y);
        }

        /// <summary>
        /// Point loads are given one coordinate pair per element, so there is no count, clear or
        /// add family here, only this single setter.
        /// </summary>
        internal static void Punktlast_SetGeoParams(MivoZo_View* b, int ielem, double x, double y)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Punktlast_SetGeoParams(ielem, x, y);
        }

        /// <summary>
        /// Hands both end points together with dx, dy, l and alfa to the control unchanged; no
        /// value is derived from the others and no consistency check between them is made in this
        /// wrapper.
        /// </summary>
        internal static void Linienlast_SetGeoParams(MivoZo_View* b, int ielem, double x1, double y1, double x2, double y2, double dx, double dy, double l, double alfa)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Linienlast_SetGeoParams(ielem, x1, y1, x2, y2, dx, dy, l, alfa);
        }

        /// <summary>
        /// Flaechenlast elements follow the same count, clear, set and add pattern as Tragrichtung,
        /// with ielem passed through unchanged.
        /// </summary>
        internal static int Flaechenlast_GetGeoPointCount(MivoZo_View* b, int ielem)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).Flaechenlast_GetGeoPointCount(ielem);
        }

        internal static void Flaechenlast_ClearGeoPoints(MivoZo_View* b, int ielem)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Flaechenlast_ClearGeoPoints(ielem);
        }

        /// <summary>
        /// Marshalled as one byte like the Tragrichtung setter; the result comes from the control.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        internal static bool Flaechenlast_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).Flaechenlast_SetGeoPoint(ielem, index, x, y);
        }

        internal static void Flaechenlast_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Flaechenlast_AddGeoPoint(ielem, x, y);
        }

        /// <summary>
        /// Templast elements repeat the same four-method pattern; callers can read the count first
        /// to know which index values they can pass to the setter.
        /// </summary>
        internal static int Templast_GetGeoPointCount(MivoZo_View* b, int ielem)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).Templast_GetGeoPointCount(ielem);
        }

        internal static void Templast_ClearGeoPoints(MivoZo_View* b, int ielem)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Templast_ClearGeoPoints(ielem);
        }

        [return: MarshalAs(UnmanagedType.U1)]
        internal static bool Templast_SetGeoPoint(MivoZo_View* b, int ielem, int index, double x, double y)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).Templast_SetGeoPoint(ielem, index, x, y);
        }

        internal static void Templast_AddGeoPoint(MivoZo_View* b, int ielem, double x, double y)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).Templast_AddGeoPoint(ielem, x, y);
        }

        /// <summary>
        /// Returns the point index the control has chosen for highlighting; the range and meaning
        /// of the value are decided by the control.
        /// </summary>
        internal static int GetPointIndexToHighlight(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).GetPointIndexToHighlight();
        }

        /// <summary>
        /// Returns the control's flag, marshalled as a single byte like the other bool results.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        internal static bool EnableCreationOfLabels(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).EnableCreationOfLabels();
        }

        /// <summary>
        /// The U1 attribute on the parameter makes native callers pass the flag as one byte; the
        /// value is handed to the control as is.
        /// </summary>
        internal static void SetEnablePGDataChange(MivoZo_View* b, [MarshalAs(UnmanagedType.U1)] bool new_value)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).SetEnablePGDataChange(new_value);
        }

        /// <summary>
        /// SetActualHelpID and GetActualHelpID work as a pair on one value held by the control; a
        /// get after a set returns whatever the control kept.
        /// </summary>
        internal static void SetActualHelpID(MivoZo_View* b, int new_value)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).SetActualHelpID(new_value);
        }

        internal static int GetActualHelpID(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).GetActualHelpID();
        }

        /// <summary>
        /// elem_type is passed through unchanged; it selects which element kind the control
        /// refreshes in its property grid.
        /// </summary>
        internal static void UpdatePGData(MivoZo_View* b, int elem_type)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            ((NemAll_FemPlatteUC)port).UpdatePGData(elem_type);
        }

        /// <summary>
        /// Reads the Common_Data property directly from NemAll_FemPlatteUC, so unlike the accessors
        /// below it does not depend on which data class the palette currently holds.
        /// </summary>
        internal static CommonData GetCommon_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((NemAll_FemPlatteUC)port).Common_Data;
        }

        /// <summary>
        /// Each data accessor casts port to NemAll_FemPlatteUC and then to Palette_UserControl to
        /// reach DLG_Ctrl, then casts DataClass to the requested type; that last cast fails with
        /// InvalidCastException unless the palette currently holds that kind of data, so callers
        /// must choose the accessor that matches the active element type.
        /// </summary>
        internal static Platte_Data GetPlatte_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Platte_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        /// <summary>
        /// Index i is applied to Allgemein without any check here; the effect of an out-of-range
        /// value is whatever the Allgemein member does for it.
        /// </summary>
        internal static Platte_Allgemein GetPlatte_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Platte_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        /// <summary>
        /// Same pattern as the Platte pair, for Wand data.
        /// </summary>
        internal static Wand_Data GetWand_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Wand_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Wand_Allgemein GetWand_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Wand_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Stuetze_Data GetStuetze_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Stuetze_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        /// <summary>
        /// Stuetze, Unterzug and Bruestung data are indexed through Abmessungen instead of
        /// Allgemein; i selects the entry in the same way.
        /// </summary>
        internal static Stuetze_Abmessungen GetStuetze_Abmessungen(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Stuetze_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Abmessungen[i];
        }

        internal static Unterzug_Data GetUnterzug_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Unterzug_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Unterzug_Abmessungen GetUnterzug_Abmessungen(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Unterzug_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Abmessungen[i];
        }

        internal static Bruestung_Data GetBruestung_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Bruestung_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Bruestung_Abmessungen GetBruestung_Abmessungen(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Bruestung_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Abmessungen[i];
        }

        /// <summary>
        /// Aussparung, Dickenbereich, Bettungsbereich, Bewehrung and Tragrichtungbereich use the
        /// same Data and Allgemein pairing as Platte.
        /// </summary>
        internal static Aussparung_Data GetAussparung_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Aussparung_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Aussparung_Allgemein GetAussparung_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Aussparung_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Dickenbereich_Data GetDickenbereich_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Dickenbereich_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Dickenbereich_Allgemein GetDickenbereich_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Dickenbereich_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Bettungsbereich_Data GetBettungsbereich_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Bettungsbereich_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Bettungsbereich_Allgemein GetBettungsbereich_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Bettungsbereich_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Bewehrung_Data GetBewehrung_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Bewehrung_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Bewehrung_Allgemein GetBewehrung_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Bewehrung_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Tragrichtungbereich_Data GetTragrichtungbereich_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Tragrichtungbereich_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Tragrichtungbereich_Allgemein GetTragrichtungbereich_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Tragrichtungbereich_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        /// <summary>
        /// The load accessors for Punktlast, Linienlast, Flaechenlast and Templast follow the same
        /// pattern; their geometry is changed through the wrappers near the top of this class.
        /// </summary>
        internal static Punktlast_Data GetPunktlast_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Punktlast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Punktlast_Allgemein GetPunktlast_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Punktlast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Linienlast_Data GetLinienlast_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Linienlast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Linienlast_Allgemien GetLinienlast_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Linienlast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Flaechenlast_Data GetFlaechenlast_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Flaechenlast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Flaechenlast_Allgemien GetFlaechenlast_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Flaechenlast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        internal static Templast_Data GetTemplast_Data(MivoZo_View* b)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return (Templast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass;
        }

        internal static Templast_Allgemein GetTemplast_Allgemein(MivoZo_View* b, int i)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            return ((Templast_Data)((Palette_UserControl)(NemAll_FemPlatteUC)port).DLG_Ctrl.DataClass).Allgemein[i];
        }

        /// <summary>
        /// Zeroes the three 32-bit fields at byte offsets 4, 8 and 12 and leaves the first four
        /// bytes untouched. It must run before PointHighlight_Free can be used, because Free passes
        /// any nonzero value at offset 4 to delete.
        /// </summary>
        internal static PROPERTYPALETTE_POINT_HIGHLIGHT* PointHighlight_Init(PROPERTYPALETTE_POINT_HIGHLIGHT* _this)
        {
            *(int*)((byte*)_this + 4) = 0;
            *(int*)((byte*)_this + 8) = 0;
            *(int*)((byte*)_this + 12) = 0;
            // Returning the same pointer lets the caller use the result in place of the structure
            // it passed in.
            return _this;
        }

        /// <summary>
        /// Releases the value held at offset 4 and resets all three fields to zero, leaving the
        /// structure as PointHighlight_Init leaves it; a second call finds 0 and skips delete.
        /// </summary>
        internal static void PointHighlight_Free(PROPERTYPALETTE_POINT_HIGHLIGHT* _this)
        {
            // ptr is only used as an address of the field at offset 4; the cast back to the
            // structure pointer type does not point at another structure.
            PROPERTYPALETTE_POINT_HIGHLIGHT* ptr = (PROPERTYPALETTE_POINT_HIGHLIGHT*)((byte*)_this + 4);
            // The field is read as an unsigned 32-bit value before it is tested and handed on.
            uint v = (uint)(*(int*)ptr);
            // Zero means nothing is held, so delete is skipped; this lets Free run directly after
            // Init without calling delete at all.
            if (v != 0u)
            {
                // The value is released before the fields are zeroed, because zeroing first would
                // lose it.
                delete(v);
            }
            *(int*)ptr = 0;
            *(int*)((byte*)_this + 8) = 0;
            *(int*)((byte*)_this + 12) = 0;
        }

        /// <summary>
        /// Event handler for a material change; the switch reads the static
        /// CommonData.ExchangeMaterial, not sender or e.
        /// </summary>
        internal static void OnMaterialChanged(MivoZo_View* b, object sender, EventArgs e)
        {
            CWinFormsControlSite* winFormsControlSite = b->groundPlate;
            Control port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
            CommonData common_Data = ((NemAll_FemPlatteUC)port).Common_Data;
            // Subtracting 1 makes the cases start at 0. MaterialType 1 goes to case 0 (Beton), 2
            // to Stahl, 3 to Holz, 4 and 5 do nothing, and 6 to Mauerwerk; a type of 0 becomes -1
            // and, like anything above 6, matches no case.
            switch ((int)CommonData.ExchangeMaterial.MaterialType - 1)
            {
                case 0:
                    {
                        // ref arguments must be definitely assigned before the call, so they start
                        // at 0; if the control leaves them unchanged, EnableButtonsForBeton
                        // receives 0 and 0.
                        int klasse = 0;
                        int typ = 0;
                        // Each case fetches the control again from groundPlate, with the same null
                        // and cast behavior as at the top of the method.
                        winFormsControlSite = b->groundPlate;
                        port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
                        ((NemAll_FemPlatteUC)port).GetMaterialParams_Beton(ref klasse, ref typ);
                        // Buttons are enabled according to the class and type the control just
                        // reported, so the getter must run before this call.
                        EnableButtonsForBeton(b, klasse, typ);
                        break;
                    }
                // Stahl uses the same two-value pattern, with the class returned in nklasseStahl.
                case 1:
                    {
                        int nklasseStahl = 0;
                        int typ = 0;
                        winFormsControlSite = b->groundPlate;
                        port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
                        ((NemAll_FemPlatteUC)port).GetMaterialParams_Stahl(ref nklasseStahl, ref typ);
                        EnableButtonsForStahl(b, nklasseStahl, typ);
                        break;
                    }
                // Holz uses the same two-value pattern as Beton.
                case 2:
                    {
                        int klasse = 0;
                        int typ = 0;
                        winFormsControlSite = b->groundPlate;
                        port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
                        ((NemAll_FemPlatteUC)port).GetMaterialParams_Holz(ref klasse, ref typ);
                        EnableButtonsForHolz(b, klasse, typ);
                        break;
                    }
                // Types 4 and 5 are matched on purpose and do nothing, so no buttons are changed
                // for them.
                case 3:
                case 4:
                    break;
                // Mauerwerk reports six values instead of two.
                case 5:
                    {
                        // All six start at 0 for the same definite-assignment reason as in the
                        // Beton case.
                        int value1 = 0;
                        int value2 = 0;
                        int value3 = 0;
                        int value4 = 0;
                        int value5 = 0;
                        int value6 = 0;
                        winFormsControlSite = b->groundPlate;
                        port = (winFormsControlSite == null) ? null : GetControl(winFormsControlSite);
                        ((NemAll_FemPlatteUC)port).GetMaterialParams_Mauerwerk(ref value1, ref value2, ref value3, ref value4, ref value5, ref value6);
                        // The six values are passed to EnableButtonsForMauerwerk in the same order
                        // the control filled them.
                        EnableButtonsForMauerwerk(b, value1, value2, value3, value4, value5, value6);
                        break;
                    }
            }
        }
    }
}
