/*
 * Handles three view events for the palette's all-subitem list. A selection change passes either
 * the single item or the whole list to the view's transfer routines. A button centers position
 * markers on the listed items. A reset command runs a color settings dialog and then requests a
 * reset of all settings.
 */
using System;

internal unsafe partial class View
{
    internal static void OnLbnSelchangeListAllsubmacros(MivoZo_View* _this,int startUC)
    {
        PaletteItemList_Type* pl;

        pl = &_this->pal0->ItemLists[PALETTE_ALLSUBFOR_ITEMS];

        if (pl->Count > 0)
        {
            // While m_bNeu is set, a one-item list takes the single-item path once; clearing the
            // flag first sends later selections down the list path.
            if (_this->m_bNeu != 0 && pl->Count == 1)
            {
                _this->m_bNeu = 0;

                WerteAusItemNachDlgS(_this,(*pl)[0],startUC);

                NachEinzelItem(pl);
            }
            else
            {
                // Every entry must be non-null and of both required classes; one failing entry
                // skips the list transfer for the whole list.
                bool bAlleGueltig = true;

                for (uint i = 0;i<pl->Count;i++)
                {
                    if (RefIsEqual(pl->get_at(i),0))
                    {
                        bAlleGueltig = false;
                    }
                    else if (!IsKindOf((CNOI_Object*)RefGet(pl->get_at(i)),RequiredItemClass()))
                    {
                        bAlleGueltig = false;
                    }
                    else if (!IsKindOf((CNOI_Object*)RefGet(pl->get_at(i)),RequiredItemBaseClass()))
                    {
                        bAlleGueltig = false;
                    }
                }

                if (bAlleGueltig)
                {
                    WerteAusItemListeNachDlg(_this,pl);
                }
            }
        }
    }

    internal static void OnBnCenterzentrierespositionsmarkerItemsbasen(MivoZo_View* _this,object sender, EventArgs e)
    {
        PaletteItemList_Type* pl;

        pl = &_this->pal0->ItemLists[PALETTE_ALLSUBFOR_ITEMS];

        if (pl->Count>0)
        {
            // Saving and restoring the active event keeps the centering call from changing it
            // afterwards.
            int old=GetAktivesEvent();

            OnBnZentrierespositionsmarkerItemsbasen(_this,pl);

            SetAktivesEvent(old);
        }
    }

    internal static void OnResetValuesToDefault(MivoZo_View* _this)
    {
        Dormebex.NemAll_FemPlatte.ColorSettings_Dlg dlg=new Dormebex.NemAll_FemPlatte.ColorSettings_Dlg();

        dlg.Data.GetColorSettings();

        // Labels is saved before the dialog and written back on cancel, so a cancelled dialog
        // leaves it as it was.
        bool bla=dlg.Data.Labels;

        dlg.ShowDialog();

        if (dlg.DialogResult==System.Windows.Forms.DialogResult.OK)
        {
            dlg.Data.SetColorSettings();
        }
        else
        {
            dlg.Data.Labels=bla;
        }

        // The reset message is sent whether or not the dialog was confirmed.
        SendFunctionMessage(eFunctionMessage.ResetAllSettingsToDefault,0);
    }
}
