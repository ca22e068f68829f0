/*
 * Hosts either the Stuetze3 dialog data or the BewRandEinf data in a palette user control, chosen
 * by the selected list item. That item decides the SVG configuration file, the configuration
 * folder and which data class is built. After the data class is built, the graphic control is
 * initialized and filled. Two extra toolbar buttons open the global set and global replace
 * dialogs, which act on the descriptor behind the current tree item and tab page and then refresh
 * the palette. Fixed strings supply the ini path, the registry key and the string table name, and
 * the string table is read from this assembly.
 */
using System;
using System.Windows.Forms;
using QualeTraDlg = Dormebex.QualeTraDlg;
using DordaVik = Dormebex.DordaVik;
using DordaVik_PG_Data = Dormebex.DordaVik.PG_Data;
using NemReinforcement_Descriptor = Dormebex.SyvoLix.Descriptor;
using NemReinforcement_Forms = Dormebex.SyvoLix.Forms;
using NemReinforcementDlg_Bt_St3 = Dormebex.QualeTraDlg.Bt_Stuetze3;
using NemReinforcementDlg_BewRandEinf = Dormebex.QualeTraDlg.BewRandEinf;
using DordaVik_usercontrols = Dormebex.DordaVik.UserControls;
using Dormebex.Delegates;
using System.Reflection;
using Dormebex.SyvoLix;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using NemReinforcement_PG_Data = Dormebex.SyvoLix.PG_Data;
using System.ComponentModel;


namespace Dormebex.QualeTraDlg
{
	public class NP_FFBauteilUC : DordaVik.UserControls.Palette_UserControl
	{
        #region delegates

        /// <summary>
        /// Raised by InitializeDataClassDelegates with a selection value; no event args are built
        /// when nobody subscribes.
        /// </summary>
        public event SetActualFFBauteil_DlgData_Delegate SetActualFFBauteil_DlgData;

        #endregion

        private System.ComponentModel.IContainer components = null;


        #region ctor

        public NP_FFBauteilUC()
		{
			InitializeComponent();
            InitializeNewToolBarButtons();
		}

        #region funktions

        /// <summary>
        /// Maps the selected item to its SVG configuration file; any item other than "Randeinf",
        /// including "Stuetze3" and unknown names, gets St3_Svg_Config.xml.
        /// </summary>
        protected override string SetConfigurationXMLFile()
        {
            string retString = String.Empty;
            switch (m_selectedListItem)
            {
                case ("Stuetze3"):
                    retString = "St3_Svg_Config.xml";
                    break;
                case ("Randeinf"):
                    retString = "GUI_Svg_Config_Era.xml";
                    break;
                default:
                    retString = "St3_Svg_Config.xml";
                    break;
            }

            return retString;
        }

        /// <summary>
        /// Appends the item's folder to NDNBauteil: "Randeinf" gives NDNBauteil\Randeinf, and an
        /// unknown item falls back to NDNBauteil\Stuetze3, matching the file fallback above.
        /// </summary>
        protected override string SetConfigurationPath()
        {
            string retString = "NDNBauteil";
            switch (m_selectedListItem)
            {
                case ("Stuetze3"):
                    retString += @"\Stuetze3";
                    break;
                case ("Randeinf"):
                    retString += @"\Randeinf";
                    break;
                default:
                    retString += @"\Stuetze3";
                    break;
            }

            return retString;
        }

        protected override string SetIniFilesPath()
        {
            return "NDNBauteil";
        }

        protected override string SetRegistryKey()
        {
            return "FFBauteil";
        }

        protected override Assembly SetAssemblyWithStringTable()
        {
            return Assembly.GetExecutingAssembly();
        }

        protected override string SetStringTableName()
        {
            return "NP_FFBauteile_StringTable";
        }

        /// <summary>
        /// Builds a new data class for the selected item, with the same Stuetze3 fallback as above.
        /// It then prepares the graphic in this order: load the configuration, initialize all
        /// pictures, draw the current tab's picture, then set the active values.
        /// </summary>
        public override void SetActualSelectedItemToUC()
        {
            switch(m_selectedListItem)
            {
                case ("Stuetze3"):
                    DataClass = new NemReinforcementDlg_Bt_St3.Bt_Stuetze3_Dlg_Data();
                    break;
                case ("Randeinf"):
                    DataClass = new QualeTraDlg.BewRandEinf.BewRandEinf_Data();
                    break;
                default:
                    DataClass = new NemReinforcementDlg_Bt_St3.Bt_Stuetze3_Dlg_Data();
                    break;
            }
 
            DLG_Ctrl.GrafikInitialisation(ConfigurationXMLFile, ConfigurationPath, StringTable);
            DLG_Ctrl.InitPictureInActiveGraphic_All();
            DLG_Ctrl.RefreshPictureByActualTabItem();
            DLG_Ctrl.InitAllActiveValueInGraphic();
        }

        protected override void InitializeDataClassDelegates()
        {
            // Selection is 1 by default and 3 once m_nUpdateTyp is zero or more, so m_nUpdateTyp
            // -1 sends 1, and 0 or 2 sends 3.
            if (SetActualFFBauteil_DlgData != null)
            {
                uint selection = 1;
                if (m_nUpdateTyp >= 0)
                    selection = 3;

                SetActualFFBauteil_DlgData_EventArgs args = new SetActualFFBauteil_DlgData_EventArgs(selection);
                SetActualFFBauteil_DlgData(this, args);
            }
        }

        #endregion

        /// <summary>
        /// Adds the global set and replace buttons to the function toolbar.
        /// </summary>
        private void InitializeNewToolBarButtons()
        {
            // Layout is suspended while both buttons are added and resumed once; both use the same
            // ID_BMP_GLOBAL_MOD resource, so only their tooltip texts differ.
            SuspendLayout();
            button_GlobalSetzen = new ToolBarButton();
            button_GlobalSetzen.ToolTipText = "Globales Setzen";
            button_GlobalErsetzen = new ToolBarButton();
            button_GlobalErsetzen.ToolTipText = "Globales Ersetzen";
            AddToolBarButton(0, button_GlobalSetzen, Dormebex.Interfaces.GrResourcesType.ID_BMP_GLOBAL_MOD);
            AddToolBarButton(1, button_GlobalErsetzen, Dormebex.Interfaces.GrResourcesType.ID_BMP_GLOBAL_MOD);
            ResumeLayout();
        }

        private ToolBarButton button_GlobalSetzen;
        private ToolBarButton button_GlobalErsetzen;

        /// <summary>
        /// The global set and replace buttons run their dialogs; every other button goes to the base.
        /// </summary>
        protected override void tbFunctions_ButtonClick(object sender, ToolBarButtonClickEventArgs e)
        {
            // Each handled button returns at once, so the base never also processes it.
            if (e.Button == button_GlobalSetzen)
            {
                RunGlobalSetzenDlg();
                return;
            }
            if (e.Button == button_GlobalErsetzen)
            {
                RunGlobalErsetzenDlg();
                return;
            }
            base.tbFunctions_ButtonClick(sender, e);
        }

        /// <summary>
        /// Opens the dialog only when the selected descriptor's KannSetzenErsetzen is not
        /// NONE_AVAILABLE. On OK the dialog data is applied, and the tree and tab pages are
        /// refreshed at the current tab index so the grid shows the new values. Any other result
        /// changes nothing.
        /// </summary>
        private void RunGlobalSetzenDlg()
        {
            EB kannSetzenErsetzen = RelevantDataBaseClass.KannSetzenErsetzen;
            if (kannSetzenErsetzen != EB.NONE_AVAILABLE)
            {
                NemReinforcement_Forms.GlobalSetzenDlg dlg = new Dormebex.SyvoLix.Forms.GlobalSetzenDlg(kannSetzenErsetzen);
                dlg.ShowDialog();
                if (dlg.DialogResult.Equals(DialogResult.OK))
                {
                    // RelevantDataBaseClass is resolved again here from the current tree and tab
                    // selection instead of reusing the object read before the dialog.
                    RelevantDataBaseClass.SetDataByGlobalData(dlg.Data);
                    Palette_Ctrl.RefreshTreeAndTabPages(Palette_Ctrl.SelectedTabItemIndex);
                }
            }
        }

        /// <summary>
        /// Same flow as the global set dialog, but the result is applied through
        /// ReplaceDataByGlobalData.
        /// </summary>
        private void RunGlobalErsetzenDlg()
        {
            EB kannSetzenErsetzen = RelevantDataBaseClass.KannSetzenErsetzen;
            if (kannSetzenErsetzen != EB.NONE_AVAILABLE)
            {
                NemReinforcement_Forms.GlobalErsetzenDlg dlg = new Dormebex.SyvoLix.Forms.GlobalErsetzenDlg(kannSetzenErsetzen);
                dlg.ShowDialog();
                if (dlg.DialogResult.Equals(DialogResult.OK))
                {
                    RelevantDataBaseClass.ReplaceDataByGlobalData(dlg.Data);
                    Palette_Ctrl.RefreshTreeAndTabPages(Palette_Ctrl.SelectedTabItemIndex);
                }
            }
        }

        #endregion


        #region properties

        /// <summary>
        /// Resolves the descriptor behind the selection from the selected tree item's data object.
        /// If that object is of type AusPaletteTabPage, its data object is a tab-page container,
        /// and the entry at the selected tab index supplies the descriptor; otherwise the item's
        /// own data object does. The as-cast yields null when the object is not a
        /// BewBauteilDynamicTypeDescriptor, and exceptions go on to the caller.
        /// </summary>
        private NemReinforcement_Descriptor.BewBauteilDynamicTypeDescriptor RelevantDataBaseClass
        {
            get
            {
                try
                {
                    DordaVik_PG_Data.DataBaseClass dataBaseClass = Palette_Ctrl.DataClass.dataobjects[Palette_Ctrl.SelectedItemTreeCtrl] as DordaVik_PG_Data.DataBaseClass;
                    if (dataBaseClass.DataBaseClass_Type == DordaVik_PG_Data.DataType.AusPaletteTabPage)
                    {
                        try
                        {
                            DordaVik_PG_Data.PropertyTabPagesBaseClass propertiestabpage = dataBaseClass.DataBaseClass_Datobject as DordaVik_PG_Data.PropertyTabPagesBaseClass;
                            DordaVik_PG_Data.DataBaseClass tabpage = propertiestabpage.dataobjects[Palette_Ctrl.SelectedTabItemIndex] as DordaVik_PG_Data.DataBaseClass;
                            return tabpage.DataBaseClass_Datobject as NemReinforcement_Descriptor.BewBauteilDynamicTypeDescriptor;
                        }
                        catch (Exception)
                        {
                            throw;
                        }
                    }
                    else
                    {
                        return dataBaseClass.DataBaseClass_Datobject as NemReinforcement_Descriptor.BewBauteilDynamicTypeDescriptor;
                    }
                }
                catch (Exception)
                {
                    throw;
                }
            }
        }

        #endregion

        private void NP_FFBauteilUC_Load(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Disposes the designer components only on an explicit dispose, then lets the base release
        /// its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "NP_FFBauteilUC";
            this.Load += new System.EventHandler(this.NP_FFBauteilUC_Load);
            this.ResumeLayout(false);
        }
	}
}
