/*
 * Declares the delegate types that components use to pass callbacks and events to each other. Most
 * follow the (sender, event-arguments) shape. Others carry plain values, return a bool or int
 * result, or take ref parameters so that a handler can write values back into the caller's
 * variables.
 */
using System;
using System.Collections;

namespace Dormebex.Delegates
{
    // Delegates --------------------------------------------------------------
    public delegate void Property_Edit(Object sender, Property_Edit_EventArgs e);
    /// <summary>
    /// Takes no arguments and returns nothing, so a handler learns nothing from the caller and can
    /// report nothing back.
    /// </summary>
    public delegate void UpdateFillPrivateArrayDelegate();
    public delegate void BuegelDefinitionAktDelegate(bool zwischenbuegel1, bool zwischenbuegel2, bool hakenbuegel1, bool hakenbuegel2);
    /// <summary>
    /// Unlike BuegelDefinitionAktDelegate, which passes the four flags by value, all four are ref
    /// here, so a handler can overwrite the caller's flags.
    /// </summary>
    public delegate void BuegelDefinitionInfoDelegate(ref bool zwischenbuegel1, ref bool zwischenbuegel2, ref bool hakenbuegel1, ref bool hakenbuegel2);
    public delegate void AnchoringLengthAktualizeEventDelegate(int ActBeton, int ActSteel);
    public delegate void BetonCoverCalculateEventDelegate(double betcover);
    /// <summary>
    /// The single ref double lets a handler hand a value back through the caller's variable instead
    /// of a return value.
    /// </summary>
    public delegate void BuegelDurchmesserDelegate(ref double durchm);
    public delegate void AktGrAktualisierenDelegate_All(System.Collections.ArrayList name_list, int eigensch, string ident, bool aktual);
    /// <summary>
    /// Same as the _All variant plus the extra bool add, and the ident argument moves to fourth
    /// place, so handlers of the two types are not interchangeable.
    /// </summary>
    public delegate void AktGrAktualisierenDelegate_Selected(System.Collections.ArrayList name_list, int eigensch, bool add, string ident,bool aktual);
    public delegate bool AktualiseBewKorbDelegate();
    public delegate bool ActiveGraphic_SetDrawing(string DrawingId, string ElementId);
    public delegate void EnterPaletteListeDelegate(Object sender, EnterLeavePaletteEventArgs e);
    public delegate void LeavePaletteControlDelegate(Object sender, EnterLeavePaletteEventArgs e);
    public delegate void ClosePaletteUserControlDelegate(Object sender, EventArgs e);
    /// <summary>
    /// The parameter list and DialogResult return match the five-argument
    /// System.Windows.Forms.MessageBox.Show overload, so that method can be bound directly or a
    /// handler can stand in for it.
    /// </summary>
    public delegate System.Windows.Forms.DialogResult ShowMessage(string text, string caption,
       System.Windows.Forms.MessageBoxButtons buttons, System.Windows.Forms.MessageBoxIcon icon,
       System.Windows.Forms.MessageBoxDefaultButton defaultButton);
    public delegate bool ServiceOfDesignMode();
    public delegate void UpdateNOIObject_DlgData_Delegate(object sender, EventArgs e);
    public delegate void InfoIfMarkNumberExist_DlgData_Delegate(object sender, InfoIfMarkNumberExist_DlgData_EventArgs e);
    public delegate void UpdateReinforcementCage_DlgData_Delegate(object sender, UpdateReinforcementCage_DlgData_EventArgs e);
    public delegate void UpdateReinfBI_DlgData_Delegate(object sender, UpdateReinfBI_DlgData_EventArgs e);
    public delegate void UpdateBarsLinearPlacement_DlgData_Delegate(object sender, EventArgs e);
    public delegate void UpdateInputNextLinearPlacement_DlgData_Delegate(object sender, EventArgs e);
    public delegate void UpdateReinf3DPlacement_DlgData_Delegate(object sender, UpdateReinf3DPlacement_DlgData_EventArgs e);
    /// <summary>
    /// Keeps the (sender, EventArgs) shape of EventHandler but returns a bool, so the raiser can
    /// read a result back; with several subscribers only the last one's result comes back.
    /// </summary>
    public delegate bool BooleanEventHandler(object sender, EventArgs e);
    public delegate void InfoAboutModificationsTyp_DlgData_Delegate(object sender, InfoAboutModificationsTyp_DlgData_EventArgs e);
    public delegate void UpdateCheckBoxInActiveGraphic_DlgData_Delegate(object sender, UpdateCheckBoxInActiveGraphic_DlgData_EventArgs e);
    public delegate void UpdateTextDynamicInActiveGraphic_DlgData_Delegate(object sender, UpdateTextDynamicInActiveGraphic_DlgData_EventArgs e);
    public delegate void SetActualFFBauteil_DlgData_Delegate(object sender, SetActualFFBauteil_DlgData_EventArgs e);
    public delegate void UpdateAllActiveElementInGraphic_DlgData_Delegate(object sender, EventArgs e);
    /// <summary>
    /// Returns an int to the caller, unlike the void (sender, args) delegates above.
    /// </summary>
    public delegate int UpdateCheckBoxStatusInAG_Delegate(string svgID, string chboxID, int bvalue, int rovalue, string selname);
    public delegate int UpdateTextStringInAG_Delegate(string svgID, string textID, string newtext, string selname);
}
