using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;
using Dormebex.Interfaces;

[assembly: InternalsVisibleTo("DormerioHost")]
[assembly: InternalsVisibleTo("Precast.Tests")]

/// <summary>
/// The export the host calls for the wall-panel dialogs (in place of the mixed-mode DLL's native
/// export), written after 019's entry points.
/// </summary>
internal partial class Module1
{
    /// <summary>
    /// Copies the host's parameter block, publishes the inputs through WallPanel_Work's statics,
    /// runs the dialog (design, fall-protection sleeves or element parameters, as dlgType says) on
    /// its own thread and waits for it. On OK the values are written back; returns the dialog's
    /// result (1 OK, 2 Cancel). A null pointer leaves its part out.
    /// </summary>
    internal unsafe static int CallWallPanelDlg(ElsatraGUIParameter* parameter, int dlgType, int elementtype, int fertigteiltype, int modifikation,
        NmFtWallDesignAttributes* designAttributes,
        NmFtWallLayerAttributes* layerMassiv, NmFtWallLayerAttributes* layerSandwichSicht, NmFtWallLayerAttributes* layerSandwichDaemm,
        NmFtWallLayerAttributes* layerSandwichUnsicht, NmFtWallLayerAttributes* layerSockel, NmFtWallLayerAttributes* layerVorsatz,
        NmFtWallInsertsCalcRules_WaTa* inserts, ELSATRA_HUELSEN_ABSTURZ_PARAM* huelsen, NmFtWallElementAttributes* elementAttributes)
    {
        WallPanelExports.WallPanel_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        ElsatraGUIParameter* ptr = (ElsatraGUIParameter*)Marshal.AllocHGlobal(sizeof(ElsatraGUIParameter));
        *ptr = *parameter;
        WallPanelExports.WallPanel_Work.m_pParameter = ptr;
        WallPanelExports.WallPanel_Work.m_pDlg_Type = (WallPanelDialogType)dlgType;
        WallPanelExports.WallPanel_Work.m_pElementType = (ElementType)elementtype;
        WallPanelExports.WallPanel_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        WallPanelExports.WallPanel_Work.m_Modifikation = modifikation;
        WallPanelExports.WallPanel_Work.m_pWallDesignAttributes = designAttributes;
        WallPanelExports.WallPanel_Work.m_pWallLayer_Massiv = layerMassiv;
        WallPanelExports.WallPanel_Work.m_pWallLayer_sandwich_sich = layerSandwichSicht;
        WallPanelExports.WallPanel_Work.m_pWallLayer_sandwich_daemm = layerSandwichDaemm;
        WallPanelExports.WallPanel_Work.m_pWallLayer_sandwich_unsicht = layerSandwichUnsicht;
        WallPanelExports.WallPanel_Work.m_pWallLayer_sockel = layerSockel;
        WallPanelExports.WallPanel_Work.m_pWallLayer_vorsatz = layerVorsatz;
        WallPanelExports.WallPanel_Work.m_pWallInserts = inserts;
        WallPanelExports.WallPanel_Work.m_pWallHuelsen = huelsen;
        WallPanelExports.WallPanel_Work.m_pWallElementAttributes = elementAttributes;
        Thread thread = new Thread(new ThreadStart(WallPanelExports.WallPanel_Work.__CallWallPanelDlg));
        thread.SetApartmentState(ApartmentState.STA);
        thread.Start();
        WallPanelExports.WallPanel_Work.m_autoEvent.WaitOne();
        Marshal.FreeHGlobal((IntPtr)ptr);
        return WallPanelExports.WallPanel_Work.m_ReturnValue;
    }
}
