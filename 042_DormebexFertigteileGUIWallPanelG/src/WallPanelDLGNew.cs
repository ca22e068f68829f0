/*
 * Shows a dialog around one BaseDLG_Ctrl that edits one of three wall-panel data sets, picked by
 * the static DlgType before the form is built. The constructor picks a registry path and creates
 * the matching data object. On Load the dialog restores its saved geometry from HKCU or sizes
 * itself from dormerioRect, then sets up the graphics, restores the control's state and binds the
 * data. On Closing, geometry and control state are written back to the same key. The OK and
 * data-changed handlers store the control's current data object, so callers read results from the
 * public data fields.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.Resource;
using Dormebex.Interfaces;
using Dormebex.DordaVik.UserControls;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.PG_Tab;
using ElsatraPropertyGrid;
using ElsatraAktiveGrafik;
using Dormebex.DlgCommand;
using Microsoft.Win32;
using System.Reflection;
using Dormebex.TypeConverters.FertCatalog;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
	public class WallPanelDLGNew : System.Windows.Forms.Form
	{
        #region private var
        private Dormebex.DordaVik.UserControls.BaseDLG_Ctrl baseDLG_Ctrl1;
		private System.ComponentModel.Container components = null;
        #endregion
        #region public var

        /// <summary>
        /// Static and shared by every instance; the constructor copies it into
        /// Converter_4_Kataloge.m_iElemType, so it must be set before the form is created.
        /// </summary>
        public static ElementType elementtype = ElementType.ELSATRA_FT_WALLPLATE;
        public static FertigteilType fertigteiltype = FertigteilType.FT_DECKENELEMENT;
        /// <summary>
        /// Read by the constructor, Load and every handler, so it must not change between
        /// construction and close: only the data field of this type is created, and the other two
        /// stay null.
        /// </summary>
        public static WallPanelDialogType DlgType = WallPanelDialogType.WallDesignDlg;
        
        /// <summary>
        /// Stays empty until SetDormerioRect is called; Load uses it to place the dialog when no
        /// geometry has been saved.
        /// </summary>
        public static System.Drawing.Rectangle dormerioRect = new System.Drawing.Rectangle(0, 0, 0, 0);
        /// <summary>
        /// HKCU subkey chosen by DlgType in the constructor; Load reads geometry from it and
        /// Closing writes geometry to it.
        /// </summary>
        private string m_regPath;
        /// <summary>
        /// Static, so each new dialog's SetLanguage replaces the table for all instances.
        /// </summary>
        public static Dormebex.Resource.NemStringTable STR_TABLE;
        /// <summary>
        /// Only the field matching DlgType is assigned in the constructor; the control can later
        /// swap in another object through the OK and ADC-changed handlers.
        /// </summary>
        public WallDesignDlg_Data m_wallDesignDlg_Data;
        public WandAbsturzHuelsen_Data m_wallAbHuelsenDlg_Data;
        public WallParamDlg_Data m_wallParamDlg_Data;

        public static int modifikation = 0;
        public static NmFtElementType WaTa_Type = NmFtElementType.ELSATRA_FT_ELETYPE_DEFAULT;
        public static bool WaTa_sokel = false; //Sockel vorhanden
        public static bool WaTa_vorsatz = false; //Vorsatz vorhanden

        #endregion
        #region ctor
        public WallPanelDLGNew()
        {
            //
            // Required for Windows Form Designer support
            //
            SetLanguage();
            InitializeComponent();
            string regbase = NemAll_Reg.NSYST_GetResRegBaseStr();

            Converter_4_Kataloge.m_iElemType = elementtype;

            switch (DlgType)
            {
                case WallPanelDialogType.WallDesignDlg:
                {
                    m_regPath = regbase + "\\WallPanelGUI\\WallDesignAttributes";

                    m_wallDesignDlg_Data = new WallDesignDlg_Data();
                    
                    break;
                }
                case WallPanelDialogType.WallAbHuelsenDlg:
                {
                    m_regPath = regbase + "\\WallPanelGUI\\WallAbsturzHuelsen";

                    m_wallAbHuelsenDlg_Data = new WandAbsturzHuelsen_Data();
                    break;
                }
                case WallPanelDialogType.WallParamDlg:
                {
                    m_regPath = regbase + "\\WallPanelGUI\\ElementParameter";
                    
                    m_wallParamDlg_Data = new WallParamDlg_Data();
                    // Must run after InitializeComponent has created baseDLG_Ctrl1; only the
                    // parameter dialog draws favourites in its title.
                    baseDLG_Ctrl1.PGTab_Panel.TitleLabel.DrawFavoriten = true;
                    break;
                }

            }
		}

        //-------------------------------------------------------------
        private void SetLanguage()
        {
            NemAll_UtilityLanguage.SetLanguageForThread();
            STR_TABLE = new Dormebex.Resource.NemStringTable(Assembly.GetExecutingAssembly(), "WallPanelGUIStringTable");
        }
        #endregion
        #region load from reg. & close

        
        private void WallPanelDLGNew_Load(object sender, System.EventArgs e)
        {
            // OpenSubKey returns null before the first close has saved anything; the key stays
            // open so it can be passed to Loading further down.
            RegistryKey key = Registry.CurrentUser.OpenSubKey(m_regPath);
            if (key != null)
            {
                // The current value is passed as the default, so a missing entry leaves that
                // property unchanged; the cast to int matches the int values that Closing writes.
                this.Left = (int)key.GetValue("Left", this.Left);
                this.Top = (int)key.GetValue("Top", this.Top);
                this.Height = (int)key.GetValue("Height", this.Height);
                this.Width = (int)key.GetValue("Width", this.Width);
            }
            else
            {
                // With no saved key, the dialog goes on the right 35 percent of dormerioRect. Until
                // SetDormerioRect is called the rectangle is empty, so every value here is zero.
                if (DlgType == WallPanelDialogType.WallAbHuelsenDlg)
                {
                    // Example: with Left 100, Width 1000, Top 50 and Height 800, the dialog goes
                    // to (750, 50) with size 350 by 560, which is 70 percent of the height.
                    this.Location = new Point(dormerioRect.Left + dormerioRect.Width * 65 / 100,
                        dormerioRect.Top);
                    this.Size = new Size(dormerioRect.Width * 35 / 100, dormerioRect.Height * 70 / 100);
                }
                else
                {
                    this.Location = new Point(dormerioRect.Left + dormerioRect.Width * 65 / 100,
                        dormerioRect.Top);
                    // Same placement, but the other dialogs use the full height, so the example
                    // gives 350 by 800.
                    this.Size = new Size(dormerioRect.Width * 35 / 100, dormerioRect.Height);
                }
            }
            
            #region showDlg
			// Layout is suspended on the whole nested chain while the graphics and data are bound,
			// so it runs once at the ResumeLayout calls at the end.
			baseDLG_Ctrl1.PGTab_Panel.Tab_Control().SuspendLayout();
            baseDLG_Ctrl1.PGTab_Panel.TitleLabel.SuspendLayout();
            baseDLG_Ctrl1.PGTab_Panel.SuspendLayout();
            baseDLG_Ctrl1.SuspendLayout();
            this.SuspendLayout();

            string regBase = NemAll_Reg.NSYST_GetResRegBaseStr();
            string etcPath = NemAll_FileAccess.GetETCPath();

            // The parts are joined without a separator, so etcPath's last character decides
            // whether "Config.Net" becomes a subfolder.
            string grafikConfigPath = etcPath + "Config.Net\\WallPanelGUI";
            string grafikConfigFile = grafikConfigPath + "\\" + "GUI_Svg_Config.xml";

            baseDLG_Ctrl1.GrafikInitialisation(grafikConfigFile, grafikConfigPath, STR_TABLE);

			// Control state is restored only when a saved key exists; on the first run the control
			// keeps its designer defaults.
			if (key != null)
				baseDLG_Ctrl1.Loading(key);

            switch (DlgType)
            {
                case WallPanelDialogType.WallDesignDlg:
                    // The tree is hidden for the two single-view dialogs; the parameter dialog
                    // keeps the designer's visible tree, whose selection sets the element type.
                    baseDLG_Ctrl1.TreeVisible = false;
                    // FillPrivateArray runs before SetDataClass, so the data is ready when the
                    // control binds it.
                    m_wallDesignDlg_Data.FillPrivateArray();
                    baseDLG_Ctrl1.SetDataClass(m_wallDesignDlg_Data, STR_TABLE);
                    // The title is read from the label only after SetDataClass has filled it; the
                    // parameter dialog takes its title from the string table instead.
                    this.Text = baseDLG_Ctrl1.PGTab_Panel.TitleLabel.TitleBoxName;
                    break;

                case WallPanelDialogType.WallAbHuelsenDlg:
                    baseDLG_Ctrl1.TreeVisible = false;
                    m_wallAbHuelsenDlg_Data.FillPrivateArray();
                    baseDLG_Ctrl1.SetDataClass(m_wallAbHuelsenDlg_Data, STR_TABLE);
                    this.Text = baseDLG_Ctrl1.PGTab_Panel.TitleLabel.TitleBoxName;
                    break;

                case WallPanelDialogType.WallParamDlg:
                    this.Text = STR_TABLE.GetString("IDS_ELEMENT_PARAM");
                    m_wallParamDlg_Data.FillPrivateArray();
                    baseDLG_Ctrl1.SetDataClass(m_wallParamDlg_Data, STR_TABLE);
                    break;
            }

			baseDLG_Ctrl1.PGTab_Panel.Tab_Control().ResumeLayout();
            baseDLG_Ctrl1.PGTab_Panel.TitleLabel.ResumeLayout();
            baseDLG_Ctrl1.PGTab_Panel.ResumeLayout();
            baseDLG_Ctrl1.ResumeLayout();
            this.ResumeLayout();
            #endregion
        }

        private void WallPanelDLGNew_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // CreateSubKey opens the key for writing and creates it if needed; this runs on every
            // close, Cancel included.
            RegistryKey key = Registry.CurrentUser.CreateSubKey(m_regPath);
            key.SetValue("Height", this.Height);
            key.SetValue("Width", this.Width);
            key.SetValue("Left", this.Left);
            key.SetValue("Top", this.Top);
            // The control writes its own state into the same key that Load later passes to
            // Loading.
            baseDLG_Ctrl1.Closing(key);
        }
        #endregion
        #region Control

        protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
        private void InitializeComponent()
        {
            this.baseDLG_Ctrl1 = new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl();
            this.SuspendLayout();
            // 
            // baseDLG_Ctrl1
            // 
            this.baseDLG_Ctrl1.CancelButtonVisible = true;
            this.baseDLG_Ctrl1.DesignOfTopSelection = default(Dormebex.DordaVik.UserControls.DesignOfSelection);
            this.baseDLG_Ctrl1.DesignOfTreeItems = default(Dormebex.DordaVik.UserControls.DesignOfTree);
            this.baseDLG_Ctrl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.baseDLG_Ctrl1.FavoritVisible = true;
            this.baseDLG_Ctrl1.GrafikVisible = true;
            this.baseDLG_Ctrl1.LabelVisible = true;
            this.baseDLG_Ctrl1.Location = new System.Drawing.Point(0, 0);
            this.baseDLG_Ctrl1.Name = "baseDLG_Ctrl1";
            this.baseDLG_Ctrl1.OKButtonVisible = true;
            this.baseDLG_Ctrl1.SelectedItemTreeCtrl = 0;
            this.baseDLG_Ctrl1.Size = new System.Drawing.Size(416, 672);
            this.baseDLG_Ctrl1.TabButtons_Side = default(Dormebex.DordaVik.UserControls.ButtonSide);
            this.baseDLG_Ctrl1.TabIndex = 0;
            this.baseDLG_Ctrl1.TreeVisible = true;
            this.baseDLG_Ctrl1.BaseDLG_OK_ButtonSelected += new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl.BaseDLG_OK_ButtonSelectedDelegate(this.baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected);
            this.baseDLG_Ctrl1.BaseDLG_ADC_Class_Changed += new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl.BaseDLG_ADC_Class_ChangedDelegate(this.baseDLG_Ctrl1_BaseDLG_ADC_Class_Changed);
            this.baseDLG_Ctrl1.BaseDLG_Cancel_ButtonSelected += new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl.BaseDLG_Cancel_ButtonSelectedDelegate(this.baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected);
            this.baseDLG_Ctrl1.BaseDLG_SelectedTreeItemChanged += new Dormebex.DordaVik.UserControls.BaseDLG_Ctrl.BaseDLG_SelectedTreeItemChangedDelegate(this.baseDLG_Ctrl1_BaseDLG_SelectedTreeItemChanged);
            // 
            // WallPanelDLGNew
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(416, 672);
            this.Controls.Add(this.baseDLG_Ctrl1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
            this.Name = "WallPanelDLGNew";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Closing += new System.ComponentModel.CancelEventHandler(this.WallPanelDLGNew_Closing);
            this.Load += new System.EventHandler(this.WallPanelDLGNew_Load);
            this.ResumeLayout(false);

        }
		#endregion

        //----------------------------------------------------------------
        public static void SetDormerioRect(int left, int right, int top, int bottom)
        {
            // Turns edges into a Rectangle; e.g. left 100, right 1100, top 50, bottom 850 give
            // width 1000 and height 800.
            dormerioRect = new System.Drawing.Rectangle(left, top, right - left, bottom - top);
        }

		private void baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected(Dormebex.DordaVik.PG_Data.AllDataBaseClass _adc)
		{
            switch (DlgType)
            {
                case WallPanelDialogType.WallDesignDlg:
                    {
                        // Keeps the control's current object; the cast throws if the control hands
                        // over a different type.
                        m_wallDesignDlg_Data = (WallDesignDlg_Data)_adc;
                        break;
                    }
                case WallPanelDialogType.WallAbHuelsenDlg:
                    {
                        m_wallAbHuelsenDlg_Data = (WandAbsturzHuelsen_Data)_adc;
                        break;
                    }
                case WallPanelDialogType.WallParamDlg:
                    {
                        m_wallParamDlg_Data = (WallParamDlg_Data)_adc;
                        break;
                    }
            }

			// The caller of ShowDialog gets OK and can then read the data field that matches
			// DlgType.
			this.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.Close();
		}

		private void baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected()
		{
			// The data fields are not reset, so after Cancel they still hold whatever the
			// ADC-changed handler last stored.
			this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.Close();
		}
        #endregion

        private void baseDLG_Ctrl1_BaseDLG_SelectedTreeItemChanged(object sender, int item_index)
        {
            // Only the parameter dialog reacts: tree indexes 0 to 3 map to default, WaTa, DriWa
            // and AngWa element types, and any other index changes nothing.
            if (DlgType == WallPanelDialogType.WallParamDlg)
            {
                switch (item_index)
                {
                    case 0: m_wallParamDlg_Data.GlobalEBT_Data.FtElementType = NmFtElementType.ELSATRA_FT_ELETYPE_DEFAULT; break;
                    case 1:
                        m_wallParamDlg_Data.GlobalEBT_Data.FtElementType = NmFtElementType.ELSATRA_FT_ELETYPE_WATA_STANDARD;
                            break;
                    case 2:
                        m_wallParamDlg_Data.GlobalEBT_Data.FtElementType = NmFtElementType.ELSATRA_FT_ELETYPE_DRIWA_STANDARD;
                            break;
                    case 3:
                            m_wallParamDlg_Data.GlobalEBT_Data.FtElementType = NmFtElementType.ELSATRA_FT_ELETYPE_ANGWA_STANDARD;
                            break;
                }
            }
        }

        /// <summary>
        /// Keeps the matching field pointing at the control's current data object whenever the
        /// control replaces it.
        /// </summary>
        private void baseDLG_Ctrl1_BaseDLG_ADC_Class_Changed(Dormebex.DordaVik.PG_Data.AllDataBaseClass adc)
        {
            switch (DlgType)
            {
                case WallPanelDialogType.WallDesignDlg:
                    {
                        m_wallDesignDlg_Data = (WallDesignDlg_Data)adc;
                        break;
                    }
                case WallPanelDialogType.WallAbHuelsenDlg:
                    {
                        m_wallAbHuelsenDlg_Data = (WandAbsturzHuelsen_Data)adc;
                        break;
                    }
                case WallPanelDialogType.WallParamDlg:
                    {
                        m_wallParamDlg_Data = (WallParamDlg_Data)adc;
                        break;
                    }
            }
        }

    }
}
