/*
 * A dialog for changing wall panel element data. It is built on the shared form with
 * WallParamDlg_Data as its data, and its tree, favourites and graphic are hidden. On load it
 * registers an EBT command on each of the four layer pages, hands the data to the control and
 * selects the page matching the element type. Setting NmFtElementType later reselects the page at
 * once.
 */
using System.Text;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.Resource;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.Interfaces;
using System.Reflection;
using System.Windows.Forms;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
	/// <summary>
	/// BaseDlg für Die Befehle "Elementdaten", "Vorsatzelemente", "Sandwichelemente" und "Elementdaten ändern"
	/// </summary>
	public class WallChangeParamDlg : BaseFormDlg
    {
		private NmFtElementType m_NmFtElementType;
		public NmFtElementType NmFtElementType
		{
			get { return m_NmFtElementType; }
			set { m_NmFtElementType = value ; RefreshDialog(); }
		}

		public WallChangeParamDlg(NmFtElementType ElementTypeNmFt)
			: base("\\WallPanelGUI\\WallChangeParameter", "Config.Net\\WallPanelGUI", "\\GUI_Svg_Config.xml")
		{
            // Set before WallParamDlg_Data is created, because the layer pages copy this static
            // value in their constructors.
            WallPanelDLGNew.fertigteiltype = FertigteilType.WallPanelCP;
            // Assigned to the field, not the property, so RefreshDialog does not run before the
            // control has its data.
            this.m_NmFtElementType = ElementTypeNmFt;
            m_Data = new WallParamDlg_Data();
			//Falls ich die Aufteilung in zwei unterschiedliche 
			//Dlg's nehmen sollte muss hier etwas geändert werden
			baseDLG_Ctrl1.TreeVisible = false;
			baseDLG_Ctrl1.FavoritVisible = false;

            //Texte einblenden
            baseDLG_Ctrl1.PGTab_Panel.TitleLabel.DrawFavoriten = true;

            baseDLG_Ctrl1.GrafikVisible = false;

            this.Text = m_StrTable.GetString("IDS_ELEMENT_PARAM") ;
		}

		private void RefreshDialog() {
			// Maps WallPanelMassiv to 0, WallPanelSandwich to 1, WallPanelSockel to 2 and
			// WallPanelVorsatz to 3, which is the order of the page properties in
			// WallParamDlg_Data. Any other element type leaves the selection as it is.
			switch (m_NmFtElementType) {
				case NmFtElementType.WallPanelMassiv:
                    baseDLG_Ctrl1.SelectedItemTreeCtrl = 0;
					break;
				case NmFtElementType.WallPanelSandwich:
                    baseDLG_Ctrl1.SelectedItemTreeCtrl = 1;
					break;
				case NmFtElementType.WallPanelSockel:
                    baseDLG_Ctrl1.SelectedItemTreeCtrl = 2;
					break;
                case NmFtElementType.WallPanelVorsatz:
                    baseDLG_Ctrl1.SelectedItemTreeCtrl = 3;
					break;
			}
		}
		/// <summary>
		/// Setzt die Sprache bevor der Dialog aufgebaut wird
		/// </summary>
		protected override void SetLanguage()
		{
			NemAll_UtilityLanguage.SetLanguageForThread();
			// Loads the string table from this assembly under WallPanelGUIStringTable, the same
			// base name that the data classes give in their GlobalizedType attributes.
			this.m_StrTable = new NemStringTable(Assembly.GetExecutingAssembly(), "WallPanelGUIStringTable");
		}

		/// <summary>
		/// Zusätzliche Parameter werden gesetzt
		/// </summary>
        protected override void SetAdditionalParameters_Load()
        {
            ((WallParamDlg_Data)m_Data).LayerParams_Dlg_Massiv.RemoveWandTafelEBT_Data();
            ((WallParamDlg_Data)m_Data).LayerParams_Dlg_Sandwich.RemoveWandTafelEBT_Data();
            ((WallParamDlg_Data)m_Data).LayerParams_Dlg_Sockel.RemoveWandTafelEBT_Data();
            ((WallParamDlg_Data)m_Data).LayerParams_Dlg_Vorsatz.RemoveWandTafelEBT_Data();
            // The commands are added before FillPrivateArray and SetDataClass. RefreshDialog runs
            // last so the selection applies to the loaded data.
            m_Data.FillPrivateArray();
            baseDLG_Ctrl1.SetDataClass(m_Data, m_StrTable);
           
            RefreshDialog();
        }
	}
}
