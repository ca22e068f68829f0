/*
 * Shows a modal-style tool window in which one property grid edits parameter objects, with an
 * optional tree for switching between them and an interactive picture beside it. Before an
 * instance is built, the static DlgType, elementtype and fertigteiltype are read. The constructor
 * then picks the registry subkey and, for single-page types, binds one page and hides the tree.
 * Tree, grid and picture talk only through event handlers here: a tree pick rebinds the grid and
 * redraws the picture, a grid pick highlights a picture group, and a picture click selects a grid
 * item. Load restores window layout, tree selection and help visibility from the current user's
 * registry, and Closing writes them back.
 */
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System;
using Microsoft.Win32;
using System.Reflection;
using System.Threading;


namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
    #region Klasse zur Darstellen des SteelProfSimpleDlg

	/// <summary>
	/// Parameter dialog for walls and slabs. The static members DlgType, elementtype,
	/// fertigteiltype, STR_TABLE and dormerioRect are read by the constructor and by Load and
	/// Closing, so set them before creating an instance and don't change them while it is open.
	/// </summary>
	public class SteelProfileDlg : System.Windows.Forms.Form
    {
        #region public Member
        /// <summary>
        /// Replaced by every constructor through SetLanguage, so all open instances share the table
        /// built for the most recent one.
        /// </summary>
        public static Dormebex.Resource.NemStringTable STR_TABLE;
        /// <summary>
        /// Copied into the catalog converter by the constructor, and read again to choose pictures,
        /// the window title, the tree-selection mapping and, for REGISTER, the registry subkey.
        /// </summary>
        public static Dormebex.Interfaces.ElementType elementtype = Dormebex.Interfaces.ElementType.PRE_PLANT_WALL; //as static reason see Converter_4_Kataloge.m_iElemType
        /// <summary>
        /// Only passed to the trimmer page's constructor; changing it later has no effect on an
        /// existing dialog.
        /// </summary>
        public static Dormebex.Interfaces.FertigteilType fertigteiltype = default(Dormebex.Interfaces.FertigteilType);
        /// <summary>
        /// The page objects below are created once per dialog and swapped in and out of the single
        /// grid, so edits made on one page survive switching to another and remain readable through
        /// these public fields after closing.
        /// </summary>
        public PG_SteelProfile_Data pg_SteelProfData;
        public PG_Trimmer_Data pg_TrimmData;
        public PG_EBTWallAnchor_Data pg_AnchorData;
        public PG_EBTStiffening_Data pg_StiffData;
        public PG_EBTFloorAnchor_Data pg_FloorAnchorData;
        public PG_AddBaseReinf_Data pg_AddBaseReinfData;
     
        public Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data pg_LayerAttrib_Data_Auss;
        public Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data pg_LayerAttrib_Data_Prof;
        public Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data pg_LayerAttrib_Data_Inn;
        #endregion

        #region public static Member
        /// <summary>
        /// Selects the registry subkey and whether the tree is shown: WALL, FLOOR, REGISTER and
        /// LAYERATTR keep the tree, the other listed types show one fixed page.
        /// </summary>
        public static Dormebex.Interfaces.DialogType DlgType = Dormebex.Interfaces.DialogType.WALL;
        /// <summary>
        /// Used only when no layout is saved yet. Set it with SetDormerioRect before the first Load,
        /// or the default size is worked out from an empty rectangle.
        /// </summary>
        public static Rectangle dormerioRect = new Rectangle(0, 0, 0, 0); 
        #endregion

        #region private Member-Variablen
        private System.Windows.Forms.Splitter splitter1;
		private System.Windows.Forms.Panel panelTree;
        private System.Windows.Forms.Panel panelGrid;
        private System.Windows.Forms.Panel panelPropGrid_In;
        private System.Windows.Forms.Splitter splitter2;
        private System.Windows.Forms.Panel panelPic;

        private Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC lbl_pgName;
        private Dormebex.DordaVik.UserControls.BasePG_Ctrl SteelProfilePGCtrl;
        private SteelProfileTree_Ctrl SteelProfTreeCtrl;
        /// <summary>
        /// Subkey under HKEY_CURRENT_USER where this dialog type keeps its layout; set only in the
        /// constructor switch and used by Load and Closing.
        /// </summary>
        private string m_regPath;

        private Button btnCancel;
        private Button btnOK;
        private Panel panel_Pic_In;
        /// <summary>
        /// Interactive picture; its group ids are the link between picture and grid items.
        /// </summary>
        private Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC aktiveGrafik_UC1;
       
        #endregion

        #region public Konstruktor, Initialisierungsroutinen
        public SteelProfileDlg()
        {
            // Must run first: it sets the thread's UI culture and builds STR_TABLE, which the
            // switch below reads for the page titles.
            this.SetLanguage();
            
            #region parameter definition
            this.pg_FloorAnchorData = new PG_EBTFloorAnchor_Data();

            this.pg_AnchorData = new PG_EBTWallAnchor_Data();

            this.pg_StiffData = new PG_EBTStiffening_Data();
            // The only page that gets a constructor argument; it receives the static
            // fertigteiltype as it stands at this moment.
            this.pg_TrimmData = new PG_Trimmer_Data(fertigteiltype);

            this.pg_SteelProfData = new PG_SteelProfile_Data();
            
            this.pg_AddBaseReinfData = new PG_AddBaseReinf_Data();
            this.pg_LayerAttrib_Data_Auss = new Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data();
            this.pg_LayerAttrib_Data_Prof = new Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data();
            this.pg_LayerAttrib_Data_Inn = new Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data();

            #endregion

            // Set before InitializeComponent and before any page is bound, so it is already in
            // place when the controls are built and the grid first reads a page.
            Dormebex.TypeConverters.FertCatalog.Converter_4_Kataloge.m_iElemType = elementtype;

            InitializeComponent();

            // Overrides the designer values (IsActiv false, DrawArrows true), so it has to follow
            // InitializeComponent.
            lbl_pgName.IsActiv = true;
            lbl_pgName.DrawArrows = false;


        	string strProgramPath = Dormebex.Interfaces.NemAll_Reg.NSYST_GetResRegBaseStr();
            string strRuntimepath = Dormebex.Interfaces.NemAll_FileAccess.GetETCPath();
            // The subfolder is appended directly to the returned path, so that path is expected to
            // end with a separator.
            string strConfigPath = strRuntimepath + @"Config.Net\SteelProfileGUI";
            string strSvgConfigFile = strConfigPath + @"\GUI_Svg_Config.xml";
            // The configuration has to be loaded and the graphic initialised before any
            // DrawPictureInGraphic call in the switch below.
            aktiveGrafik_UC1.LoadKonfigurationFuerAktiveGrafik(strSvgConfigFile, strConfigPath);
            aktiveGrafik_UC1.InitialisierenAktiveGrafik();

            // Tree types only set the subkey here; their title, picture and page arrive later
            // through the tree's selection events. Every other listed type shows one page and
            // drops the tree.
            switch ((int)DlgType)
            {
                // Wanddialog
                case (int)Dormebex.Interfaces.DialogType.WALL:
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\Wall_All_Dlg";
                   	break;
                case (int)Dormebex.Interfaces.DialogType.FLOOR:
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\Floor_All_Dlg";
                    
                    break;

                    //  für Decke und  Wand
                case (int)Dormebex.Interfaces.DialogType.PROFILE:
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\Steelprofile_Dlg";
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_PROFIL_PARAM");
                    // Element types other than slab or wall get no picture in this case.
                    if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_SLAB)
                    {
                        aktiveGrafik_UC1.DrawPictureInGraphic("STEELPROF_F", "");
                    }
                    else if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_WALL)
                    {
                        aktiveGrafik_UC1.DrawPictureInGraphic("STEELPROF_W", "");
                    }
                    
                    #region PGGrid

                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_SteelProfData;
                    
                    #endregion
                    // Hides the tree and its splitter, then moves the grid panel up to 5 and
                    // shrinks it by the same 5 pixels; if the panel started at Top 0, its bottom
                    // edge stays where it was.
                    panelTree.Visible = false;
                    splitter1.Visible = false;
                    panelPropGrid_In.Top = 5;
                    panelPropGrid_In.Height -= 5;
                    break;

                case (int)Dormebex.Interfaces.DialogType.OPENING:
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\Trimmer_Dlg";
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_OEFFNUNGS_PARAM");
                    if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_SLAB)
                    {
                        aktiveGrafik_UC1.DrawPictureInGraphic("TRIMM_F", "");
                    }
                    else if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_WALL)
                    {
                        aktiveGrafik_UC1.DrawPictureInGraphic("TRIMM_W", "");
                    }
                    
                    #region PGGrid

                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_TrimmData;
                    panelTree.Visible = false;
                    splitter1.Visible = false;
                    panelPropGrid_In.Top = 5;
                    panelPropGrid_In.Height -= 5;
                    #endregion
                    break;

                case (int)Dormebex.Interfaces.DialogType.ANCHOR: //Anker
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\WallAnchors_Dlg";
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_VERANKER");
                    aktiveGrafik_UC1.DrawPictureInGraphic("ANCHOR_W", "");
                    #region PGGrid

                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_AnchorData;
                    panelTree.Visible = false;
                    splitter1.Visible = false;
                    panelPropGrid_In.Top = 5;
                    panelPropGrid_In.Height -= 5;
                    #endregion
                    break;

                case (int)Dormebex.Interfaces.DialogType.REINFORCEMENT: //Aussteifung
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\WallStiff_Dlg";
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_AUSSTEIFUNG"); ;
                    aktiveGrafik_UC1.DrawPictureInGraphic("STIFF_W", "");
                    #region PGGrid

                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_StiffData;
                    panelTree.Visible = false;
                    splitter1.Visible = false;
                    panelPropGrid_In.Top = 5;
                    panelPropGrid_In.Height -= 5;
                    #endregion
                    break;

                case (int)Dormebex.Interfaces.DialogType.ANCHORFLOORANCHOR: // Ankerbaustein
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\FloorAnchors_Dlg";
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_MONTAGE_ABHEBE");
                    aktiveGrafik_UC1.DrawPictureInGraphic("ANCHOR_F", "");
                    #region PGGrid

                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_FloorAnchorData;
                    panelTree.Visible = false;
                    splitter1.Visible = false;
                    panelPropGrid_In.Top = 5;
                    panelPropGrid_In.Height -= 5;
                    #endregion
                    break;
                
                case (int)Dormebex.Interfaces.DialogType.ADDITIONALREINF: // Zusatzbewehrung
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\Zusatzbew_Dlg";
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_RANDEINFASSUNG"); ;
                    aktiveGrafik_UC1.DrawPictureInGraphic("ADDBASEREINF_F", "");
                     #region PGGrid

                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_AddBaseReinfData;
                    panelTree.Visible = false;
                    splitter1.Visible = false;
                    panelPropGrid_In.Top = 5;
                    panelPropGrid_In.Height -= 5;
                    #endregion
                    break;

                // Picks the subkey from the element type only; neither title nor page is set here,
                // since the tree provides them.
                case (int)Dormebex.Interfaces.DialogType.REGISTER:
                    if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_SLAB)
                    {
                        m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\FloorEinbauteile_Dlg";
                    }
                    else if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_WALL)
                    {
                        m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\WallEinbauteile_Dlg";
                    }

                    break;

                case (int)Dormebex.Interfaces.DialogType.LAYERATTR: 
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\WallLayerAtt_Dlg";
                    
                    break;
                // Unlisted dialog types share the WALL subkey, so they also share its saved
                // layout.
                default:
                    m_regPath = strProgramPath + @"\SteelProfileGUI" + @"\Wall_All_Dlg";
                    break;
            }
        }

        /// <summary>
        /// Releases the form and its controls straight away by calling Dispose(true), without going
        /// through Close, so Closing does not run and nothing is saved to the registry.
        /// </summary>
        public void RemoveAll()
        {
            this.Dispose(true);
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            
            base.Dispose(disposing);
        }

        #region Wizard
        /// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(SteelProfileDlg));
            this.panelTree = new System.Windows.Forms.Panel();
            this.SteelProfTreeCtrl = new SteelProfileTree_Ctrl();
            this.splitter1 = new System.Windows.Forms.Splitter();
            this.panelGrid = new System.Windows.Forms.Panel();
            this.panelPropGrid_In = new System.Windows.Forms.Panel();
            this.SteelProfilePGCtrl = new Dormebex.DordaVik.UserControls.BasePG_Ctrl();
            this.lbl_pgName = new Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC();
            this.splitter2 = new System.Windows.Forms.Splitter();
            this.panelPic = new System.Windows.Forms.Panel();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnOK = new System.Windows.Forms.Button();
            this.panel_Pic_In = new System.Windows.Forms.Panel();
            this.aktiveGrafik_UC1 = new Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC();
            this.panelTree.SuspendLayout();
            this.panelGrid.SuspendLayout();
            this.panelPropGrid_In.SuspendLayout();
            this.panelPic.SuspendLayout();
            this.panel_Pic_In.SuspendLayout();
            this.SuspendLayout();
            // 
            // panelTree
            // 
            this.panelTree.AccessibleDescription = resources.GetString("panelTree.AccessibleDescription");
            this.panelTree.AccessibleName = resources.GetString("panelTree.AccessibleName");
            this.panelTree.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelTree.Anchor")));
            this.panelTree.AutoScroll = ((bool)(resources.GetObject("panelTree.AutoScroll")));
            this.panelTree.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelTree.AutoScrollMargin")));
            this.panelTree.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelTree.AutoScrollMinSize")));
            this.panelTree.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelTree.BackgroundImage")));
            this.panelTree.Controls.Add(this.SteelProfTreeCtrl);
            this.panelTree.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelTree.Dock")));
            this.panelTree.Enabled = ((bool)(resources.GetObject("panelTree.Enabled")));
            this.panelTree.Font = ((System.Drawing.Font)(resources.GetObject("panelTree.Font")));
            this.panelTree.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelTree.ImeMode")));
            this.panelTree.Location = ((System.Drawing.Point)(resources.GetObject("panelTree.Location")));
            this.panelTree.Name = "panelTree";
            this.panelTree.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelTree.RightToLeft")));
            this.panelTree.Size = ((System.Drawing.Size)(resources.GetObject("panelTree.Size")));
            this.panelTree.TabIndex = ((int)(resources.GetObject("panelTree.TabIndex")));
            this.panelTree.Text = resources.GetString("panelTree.Text");
            this.panelTree.Visible = ((bool)(resources.GetObject("panelTree.Visible")));
            // 
            // SteelProfTreeCtrl
            // 
            this.SteelProfTreeCtrl.AccessibleDescription = resources.GetString("SteelProfTreeCtrl.AccessibleDescription");
            this.SteelProfTreeCtrl.AccessibleName = resources.GetString("SteelProfTreeCtrl.AccessibleName");
            this.SteelProfTreeCtrl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("SteelProfTreeCtrl.Anchor")));
            this.SteelProfTreeCtrl.AutoScroll = ((bool)(resources.GetObject("SteelProfTreeCtrl.AutoScroll")));
            this.SteelProfTreeCtrl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("SteelProfTreeCtrl.AutoScrollMargin")));
            this.SteelProfTreeCtrl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("SteelProfTreeCtrl.AutoScrollMinSize")));
            this.SteelProfTreeCtrl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("SteelProfTreeCtrl.BackgroundImage")));
            this.SteelProfTreeCtrl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("SteelProfTreeCtrl.Dock")));
            this.SteelProfTreeCtrl.Enabled = ((bool)(resources.GetObject("SteelProfTreeCtrl.Enabled")));
            this.SteelProfTreeCtrl.Font = ((System.Drawing.Font)(resources.GetObject("SteelProfTreeCtrl.Font")));
            this.SteelProfTreeCtrl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("SteelProfTreeCtrl.ImeMode")));
            this.SteelProfTreeCtrl.Location = ((System.Drawing.Point)(resources.GetObject("SteelProfTreeCtrl.Location")));
            this.SteelProfTreeCtrl.Name = "SteelProfTreeCtrl";
            this.SteelProfTreeCtrl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("SteelProfTreeCtrl.RightToLeft")));
            this.SteelProfTreeCtrl.Size = ((System.Drawing.Size)(resources.GetObject("SteelProfTreeCtrl.Size")));
            this.SteelProfTreeCtrl.TabIndex = ((int)(resources.GetObject("SteelProfTreeCtrl.TabIndex")));
            this.SteelProfTreeCtrl.Visible = ((bool)(resources.GetObject("SteelProfTreeCtrl.Visible")));
            this.SteelProfTreeCtrl.SelectedFloorItemChange += new Dormebex.FertigteileGUI.SteelProfileGUI.SteelProfileTree_Ctrl.SelectedFloorItemChangeDelegate(this.SteelProfTreeCtrl_SelectedFloorItemChange);
            this.SteelProfTreeCtrl.SelectedWallItemChange += new Dormebex.FertigteileGUI.SteelProfileGUI.SteelProfileTree_Ctrl.SelectedWallItemChangeDelegate(this.SteelProfTreeCtrl_SelectedWallItemChange);
            // 
            // splitter1
            // 
            this.splitter1.AccessibleDescription = resources.GetString("splitter1.AccessibleDescription");
            this.splitter1.AccessibleName = resources.GetString("splitter1.AccessibleName");
            this.splitter1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("splitter1.Anchor")));
            this.splitter1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("splitter1.BackgroundImage")));
            this.splitter1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("splitter1.Dock")));
            this.splitter1.Enabled = ((bool)(resources.GetObject("splitter1.Enabled")));
            this.splitter1.Font = ((System.Drawing.Font)(resources.GetObject("splitter1.Font")));
            this.splitter1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("splitter1.ImeMode")));
            this.splitter1.Location = ((System.Drawing.Point)(resources.GetObject("splitter1.Location")));
            this.splitter1.MinExtra = ((int)(resources.GetObject("splitter1.MinExtra")));
            this.splitter1.MinSize = ((int)(resources.GetObject("splitter1.MinSize")));
            this.splitter1.Name = "splitter1";
            this.splitter1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("splitter1.RightToLeft")));
            this.splitter1.Size = ((System.Drawing.Size)(resources.GetObject("splitter1.Size")));
            this.splitter1.TabIndex = ((int)(resources.GetObject("splitter1.TabIndex")));
            this.splitter1.TabStop = false;
            this.splitter1.Visible = ((bool)(resources.GetObject("splitter1.Visible")));
            // 
            // panelGrid
            // 
            this.panelGrid.AccessibleDescription = resources.GetString("panelGrid.AccessibleDescription");
            this.panelGrid.AccessibleName = resources.GetString("panelGrid.AccessibleName");
            this.panelGrid.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelGrid.Anchor")));
            this.panelGrid.AutoScroll = ((bool)(resources.GetObject("panelGrid.AutoScroll")));
            this.panelGrid.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelGrid.AutoScrollMargin")));
            this.panelGrid.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelGrid.AutoScrollMinSize")));
            this.panelGrid.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelGrid.BackgroundImage")));
            this.panelGrid.Controls.Add(this.panelPropGrid_In);
            this.panelGrid.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelGrid.Dock")));
            this.panelGrid.Enabled = ((bool)(resources.GetObject("panelGrid.Enabled")));
            this.panelGrid.Font = ((System.Drawing.Font)(resources.GetObject("panelGrid.Font")));
            this.panelGrid.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelGrid.ImeMode")));
            this.panelGrid.Location = ((System.Drawing.Point)(resources.GetObject("panelGrid.Location")));
            this.panelGrid.Name = "panelGrid";
            this.panelGrid.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelGrid.RightToLeft")));
            this.panelGrid.Size = ((System.Drawing.Size)(resources.GetObject("panelGrid.Size")));
            this.panelGrid.TabIndex = ((int)(resources.GetObject("panelGrid.TabIndex")));
            this.panelGrid.Text = resources.GetString("panelGrid.Text");
            this.panelGrid.Visible = ((bool)(resources.GetObject("panelGrid.Visible")));
            // 
            // panelPropGrid_In
            // 
            this.panelPropGrid_In.AccessibleDescription = resources.GetString("panelPropGrid_In.AccessibleDescription");
            this.panelPropGrid_In.AccessibleName = resources.GetString("panelPropGrid_In.AccessibleName");
            this.panelPropGrid_In.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelPropGrid_In.Anchor")));
            this.panelPropGrid_In.AutoScroll = ((bool)(resources.GetObject("panelPropGrid_In.AutoScroll")));
            this.panelPropGrid_In.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelPropGrid_In.AutoScrollMargin")));
            this.panelPropGrid_In.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelPropGrid_In.AutoScrollMinSize")));
            this.panelPropGrid_In.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelPropGrid_In.BackgroundImage")));
            this.panelPropGrid_In.Controls.Add(this.SteelProfilePGCtrl);
            this.panelPropGrid_In.Controls.Add(this.lbl_pgName);
            this.panelPropGrid_In.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelPropGrid_In.Dock")));
            this.panelPropGrid_In.Enabled = ((bool)(resources.GetObject("panelPropGrid_In.Enabled")));
            this.panelPropGrid_In.Font = ((System.Drawing.Font)(resources.GetObject("panelPropGrid_In.Font")));
            this.panelPropGrid_In.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelPropGrid_In.ImeMode")));
            this.panelPropGrid_In.Location = ((System.Drawing.Point)(resources.GetObject("panelPropGrid_In.Location")));
            this.panelPropGrid_In.Name = "panelPropGrid_In";
            this.panelPropGrid_In.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelPropGrid_In.RightToLeft")));
            this.panelPropGrid_In.Size = ((System.Drawing.Size)(resources.GetObject("panelPropGrid_In.Size")));
            this.panelPropGrid_In.TabIndex = ((int)(resources.GetObject("panelPropGrid_In.TabIndex")));
            this.panelPropGrid_In.Text = resources.GetString("panelPropGrid_In.Text");
            this.panelPropGrid_In.Visible = ((bool)(resources.GetObject("panelPropGrid_In.Visible")));
            // 
            // SteelProfilePGCtrl
            // 
            this.SteelProfilePGCtrl.AccessibleDescription = resources.GetString("SteelProfilePGCtrl.AccessibleDescription");
            this.SteelProfilePGCtrl.AccessibleName = resources.GetString("SteelProfilePGCtrl.AccessibleName");
            this.SteelProfilePGCtrl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("SteelProfilePGCtrl.Anchor")));
            this.SteelProfilePGCtrl.AutoScroll = ((bool)(resources.GetObject("SteelProfilePGCtrl.AutoScroll")));
            this.SteelProfilePGCtrl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("SteelProfilePGCtrl.AutoScrollMargin")));
            this.SteelProfilePGCtrl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("SteelProfilePGCtrl.AutoScrollMinSize")));
            this.SteelProfilePGCtrl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("SteelProfilePGCtrl.BackgroundImage")));
            this.SteelProfilePGCtrl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("SteelProfilePGCtrl.Dock")));
            this.SteelProfilePGCtrl.Enabled = ((bool)(resources.GetObject("SteelProfilePGCtrl.Enabled")));
            this.SteelProfilePGCtrl.Font = ((System.Drawing.Font)(resources.GetObject("SteelProfilePGCtrl.Font")));
            this.SteelProfilePGCtrl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("SteelProfilePGCtrl.ImeMode")));
            this.SteelProfilePGCtrl.Location = ((System.Drawing.Point)(resources.GetObject("SteelProfilePGCtrl.Location")));
            this.SteelProfilePGCtrl.Name = "SteelProfilePGCtrl";
            this.SteelProfilePGCtrl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("SteelProfilePGCtrl.RightToLeft")));
            this.SteelProfilePGCtrl.Size = ((System.Drawing.Size)(resources.GetObject("SteelProfilePGCtrl.Size")));
            this.SteelProfilePGCtrl.TabIndex = ((int)(resources.GetObject("SteelProfilePGCtrl.TabIndex")));
            this.SteelProfilePGCtrl.Visible = ((bool)(resources.GetObject("SteelProfilePGCtrl.Visible")));
            this.SteelProfilePGCtrl.NextRegisterPage += new Dormebex.Delegates.BooleanEventHandler(this.SteelProfilePGCtrl_NextRegisterPage);
            this.SteelProfilePGCtrl.PGSelectedtemChange += new Dormebex.DordaVik.UserControls.BasePG_Ctrl.PropertyGridSelectedItemChange(this.SteelProfilePGCtrl_PGSelectedtemChange);
            // 
            // lbl_pgName
            // 
            this.lbl_pgName.AccessibleDescription = resources.GetString("lbl_pgName.AccessibleDescription");
            this.lbl_pgName.AccessibleName = resources.GetString("lbl_pgName.AccessibleName");
            this.lbl_pgName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lbl_pgName.Anchor")));
            this.lbl_pgName.AutoScroll = ((bool)(resources.GetObject("lbl_pgName.AutoScroll")));
            this.lbl_pgName.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("lbl_pgName.AutoScrollMargin")));
            this.lbl_pgName.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("lbl_pgName.AutoScrollMinSize")));
            this.lbl_pgName.BackColor = System.Drawing.SystemColors.Control;
            this.lbl_pgName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("lbl_pgName.BackgroundImage")));
            this.lbl_pgName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("lbl_pgName.Dock")));
            this.lbl_pgName.DrawArrows = true;
            this.lbl_pgName.Enabled = ((bool)(resources.GetObject("lbl_pgName.Enabled")));
            this.lbl_pgName.Font = ((System.Drawing.Font)(resources.GetObject("lbl_pgName.Font")));
            this.lbl_pgName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("lbl_pgName.ImeMode")));
            this.lbl_pgName.IsActiv = false;
            this.lbl_pgName.Location = ((System.Drawing.Point)(resources.GetObject("lbl_pgName.Location")));
            this.lbl_pgName.Name = "lbl_pgName";
            this.lbl_pgName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lbl_pgName.RightToLeft")));
            this.lbl_pgName.Size = ((System.Drawing.Size)(resources.GetObject("lbl_pgName.Size")));
            this.lbl_pgName.TabIndex = ((int)(resources.GetObject("lbl_pgName.TabIndex")));
            this.lbl_pgName.TitleBoxName = "NemPG_Title_UC";
            this.lbl_pgName.Visible = ((bool)(resources.GetObject("lbl_pgName.Visible")));
            this.lbl_pgName.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lbl_pgName_MouseDown);
            // 
            // splitter2
            // 
            this.splitter2.AccessibleDescription = resources.GetString("splitter2.AccessibleDescription");
            this.splitter2.AccessibleName = resources.GetString("splitter2.AccessibleName");
            this.splitter2.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("splitter2.Anchor")));
            this.splitter2.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("splitter2.BackgroundImage")));
            this.splitter2.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("splitter2.Dock")));
            this.splitter2.Enabled = ((bool)(resources.GetObject("splitter2.Enabled")));
            this.splitter2.Font = ((System.Drawing.Font)(resources.GetObject("splitter2.Font")));
            this.splitter2.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("splitter2.ImeMode")));
            this.splitter2.Location = ((System.Drawing.Point)(resources.GetObject("splitter2.Location")));
            this.splitter2.MinExtra = ((int)(resources.GetObject("splitter2.MinExtra")));
            this.splitter2.MinSize = ((int)(resources.GetObject("splitter2.MinSize")));
            this.splitter2.Name = "splitter2";
            this.splitter2.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("splitter2.RightToLeft")));
            this.splitter2.Size = ((System.Drawing.Size)(resources.GetObject("splitter2.Size")));
            this.splitter2.TabIndex = ((int)(resources.GetObject("splitter2.TabIndex")));
            this.splitter2.TabStop = false;
            this.splitter2.Visible = ((bool)(resources.GetObject("splitter2.Visible")));
            // 
            // panelPic
            // 
            this.panelPic.AccessibleDescription = resources.GetString("panelPic.AccessibleDescription");
            this.panelPic.AccessibleName = resources.GetString("panelPic.AccessibleName");
            this.panelPic.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelPic.Anchor")));
            this.panelPic.AutoScroll = ((bool)(resources.GetObject("panelPic.AutoScroll")));
            this.panelPic.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelPic.AutoScrollMargin")));
            this.panelPic.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelPic.AutoScrollMinSize")));
            this.panelPic.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelPic.BackgroundImage")));
            this.panelPic.Controls.Add(this.btnCancel);
            this.panelPic.Controls.Add(this.btnOK);
            this.panelPic.Controls.Add(this.panel_Pic_In);
            this.panelPic.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelPic.Dock")));
            this.panelPic.Enabled = ((bool)(resources.GetObject("panelPic.Enabled")));
            this.panelPic.Font = ((System.Drawing.Font)(resources.GetObject("panelPic.Font")));
            this.panelPic.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelPic.ImeMode")));
            this.panelPic.Location = ((System.Drawing.Point)(resources.GetObject("panelPic.Location")));
            this.panelPic.Name = "panelPic";
            this.panelPic.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelPic.RightToLeft")));
            this.panelPic.Size = ((System.Drawing.Size)(resources.GetObject("panelPic.Size")));
            this.panelPic.TabIndex = ((int)(resources.GetObject("panelPic.TabIndex")));
            this.panelPic.Text = resources.GetString("panelPic.Text");
            this.panelPic.Visible = ((bool)(resources.GetObject("panelPic.Visible")));
            // 
            // btnCancel
            // 
            this.btnCancel.AccessibleDescription = resources.GetString("btnCancel.AccessibleDescription");
            this.btnCancel.AccessibleName = resources.GetString("btnCancel.AccessibleName");
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnCancel.Anchor")));
            this.btnCancel.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCancel.BackgroundImage")));
            this.btnCancel.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnCancel.Dock")));
            this.btnCancel.Enabled = ((bool)(resources.GetObject("btnCancel.Enabled")));
            this.btnCancel.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnCancel.FlatStyle")));
            this.btnCancel.Font = ((System.Drawing.Font)(resources.GetObject("btnCancel.Font")));
            this.btnCancel.Image = ((System.Drawing.Image)(resources.GetObject("btnCancel.Image")));
            this.btnCancel.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnCancel.ImageAlign")));
            this.btnCancel.ImageIndex = ((int)(resources.GetObject("btnCancel.ImageIndex")));
            this.btnCancel.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnCancel.ImeMode")));
            this.btnCancel.Location = ((System.Drawing.Point)(resources.GetObject("btnCancel.Location")));
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnCancel.RightToLeft")));
            this.btnCancel.Size = ((System.Drawing.Size)(resources.GetObject("btnCancel.Size")));
            this.btnCancel.TabIndex = ((int)(resources.GetObject("btnCancel.TabIndex")));
            this.btnCancel.Text = resources.GetString("btnCancel.Text");
            this.btnCancel.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnCancel.TextAlign")));
            this.btnCancel.Visible = ((bool)(resources.GetObject("btnCancel.Visible")));
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnOK
            // 
            this.btnOK.AccessibleDescription = resources.GetString("btnOK.AccessibleDescription");
            this.btnOK.AccessibleName = resources.GetString("btnOK.AccessibleName");
            this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnOK.Anchor")));
            this.btnOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOK.BackgroundImage")));
            this.btnOK.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnOK.Dock")));
            this.btnOK.Enabled = ((bool)(resources.GetObject("btnOK.Enabled")));
            this.btnOK.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnOK.FlatStyle")));
            this.btnOK.Font = ((System.Drawing.Font)(resources.GetObject("btnOK.Font")));
            this.btnOK.Image = ((System.Drawing.Image)(resources.GetObject("btnOK.Image")));
            this.btnOK.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnOK.ImageAlign")));
            this.btnOK.ImageIndex = ((int)(resources.GetObject("btnOK.ImageIndex")));
            this.btnOK.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnOK.ImeMode")));
            this.btnOK.Location = ((System.Drawing.Point)(resources.GetObject("btnOK.Location")));
            this.btnOK.Name = "btnOK";
            this.btnOK.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnOK.RightToLeft")));
            this.btnOK.Size = ((System.Drawing.Size)(resources.GetObject("btnOK.Size")));
            this.btnOK.TabIndex = ((int)(resources.GetObject("btnOK.TabIndex")));
            this.btnOK.Text = resources.GetString("btnOK.Text");
            this.btnOK.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnOK.TextAlign")));
            this.btnOK.Visible = ((bool)(resources.GetObject("btnOK.Visible")));
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // panel_Pic_In
            // 
            this.panel_Pic_In.AccessibleDescription = resources.GetString("panel_Pic_In.AccessibleDescription");
            this.panel_Pic_In.AccessibleName = resources.GetString("panel_Pic_In.AccessibleName");
            this.panel_Pic_In.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panel_Pic_In.Anchor")));
            this.panel_Pic_In.AutoScroll = ((bool)(resources.GetObject("panel_Pic_In.AutoScroll")));
            this.panel_Pic_In.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panel_Pic_In.AutoScrollMargin")));
            this.panel_Pic_In.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panel_Pic_In.AutoScrollMinSize")));
            this.panel_Pic_In.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panel_Pic_In.BackgroundImage")));
            this.panel_Pic_In.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.panel_Pic_In.Controls.Add(this.aktiveGrafik_UC1);
            this.panel_Pic_In.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panel_Pic_In.Dock")));
            this.panel_Pic_In.Enabled = ((bool)(resources.GetObject("panel_Pic_In.Enabled")));
            this.panel_Pic_In.Font = ((System.Drawing.Font)(resources.GetObject("panel_Pic_In.Font")));
            this.panel_Pic_In.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panel_Pic_In.ImeMode")));
            this.panel_Pic_In.Location = ((System.Drawing.Point)(resources.GetObject("panel_Pic_In.Location")));
            this.panel_Pic_In.Name = "panel_Pic_In";
            this.panel_Pic_In.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panel_Pic_In.RightToLeft")));
            this.panel_Pic_In.Size = ((System.Drawing.Size)(resources.GetObject("panel_Pic_In.Size")));
            this.panel_Pic_In.TabIndex = ((int)(resources.GetObject("panel_Pic_In.TabIndex")));
            this.panel_Pic_In.Text = resources.GetString("panel_Pic_In.Text");
            this.panel_Pic_In.Visible = ((bool)(resources.GetObject("panel_Pic_In.Visible")));
            // 
            // aktiveGrafik_UC1
            // 
            this.aktiveGrafik_UC1.AccessibleDescription = resources.GetString("aktiveGrafik_UC1.AccessibleDescription");
            this.aktiveGrafik_UC1.AccessibleName = resources.GetString("aktiveGrafik_UC1.AccessibleName");
            this.aktiveGrafik_UC1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("aktiveGrafik_UC1.Anchor")));
            this.aktiveGrafik_UC1.AutoScroll = ((bool)(resources.GetObject("aktiveGrafik_UC1.AutoScroll")));
            this.aktiveGrafik_UC1.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("aktiveGrafik_UC1.AutoScrollMargin")));
            this.aktiveGrafik_UC1.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("aktiveGrafik_UC1.AutoScrollMinSize")));
            this.aktiveGrafik_UC1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("aktiveGrafik_UC1.BackgroundImage")));
            this.aktiveGrafik_UC1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("aktiveGrafik_UC1.Dock")));
            this.aktiveGrafik_UC1.Enabled = ((bool)(resources.GetObject("aktiveGrafik_UC1.Enabled")));
            this.aktiveGrafik_UC1.Font = ((System.Drawing.Font)(resources.GetObject("aktiveGrafik_UC1.Font")));
            this.aktiveGrafik_UC1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("aktiveGrafik_UC1.ImeMode")));
            this.aktiveGrafik_UC1.Location = ((System.Drawing.Point)(resources.GetObject("aktiveGrafik_UC1.Location")));
            this.aktiveGrafik_UC1.Name = "aktiveGrafik_UC1";
            this.aktiveGrafik_UC1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("aktiveGrafik_UC1.RightToLeft")));
            this.aktiveGrafik_UC1.Size = ((System.Drawing.Size)(resources.GetObject("aktiveGrafik_UC1.Size")));
            this.aktiveGrafik_UC1.TabIndex = ((int)(resources.GetObject("aktiveGrafik_UC1.TabIndex")));
            this.aktiveGrafik_UC1.Visible = ((bool)(resources.GetObject("aktiveGrafik_UC1.Visible")));
            this.aktiveGrafik_UC1.WertFuerGroupObjectNeu += new Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC.WindowStateDelegateStringNeu(this.aktiveGrafik_UC1_WertFuerAktiveGONeu);
            // 
            // SteelProfileDlg
            // 
            this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
            this.AccessibleName = resources.GetString("$this.AccessibleName");
            this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.Add(this.panelPic);
            this.Controls.Add(this.splitter2);
            this.Controls.Add(this.panelGrid);
            this.Controls.Add(this.splitter1);
            this.Controls.Add(this.panelTree);
            this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximizeBox = false;
            this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimizeBox = false;
            this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name = "SteelProfileDlg";
            this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.ShowInTaskbar = false;
            this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text = resources.GetString("$this.Text");
            this.Resize += new System.EventHandler(this.SteelProfileDlg_Resize);
            this.Closing += new System.ComponentModel.CancelEventHandler(this.SteelProfileDlg_Closing);
            this.Load += new System.EventHandler(this.SteelProfileDlg_Load);
            this.panelTree.ResumeLayout(false);
            this.panelGrid.ResumeLayout(false);
            this.panelPropGrid_In.ResumeLayout(false);
            this.panelPic.ResumeLayout(false);
            this.panel_Pic_In.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion
        
        /// <summary>
        /// Maps the host language code to a culture: 0 gives German, 1 gives English, and any other
        /// value falls back to German.
        /// </summary>
        private void SetLanguage()
        {
            string lang = null;

            switch (Dormebex.Interfaces.NemAll_UtilityLanguage.ll_get_language())
            {
                case 0:
                    lang = "de";
                    break;
                case 1:
                    lang = "en";
                    break;
                default:
                    lang = "de";
                    break;
            }

            // Changes the UI culture of the whole calling thread, not only this form, and it stays
            // changed after the dialog closes.
            Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(lang);
            // Created after the culture is set, so the culture is already in place when the table
            // is built and later read.
            STR_TABLE = new Dormebex.Resource.NemStringTable(Assembly.GetExecutingAssembly(), "SteelProfileGUIStringTable");
        }
        #endregion

        #region Eventroutinen
        /// <summary>
        /// Runs on every close, including Cancel and Escape, so layout is saved even when the edits
        /// are discarded. CreateSubKey opens the key or creates it if it is missing.
        /// </summary>
        private void SteelProfileDlg_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            RegistryKey optionKey = Registry.CurrentUser.CreateSubKey(m_regPath);

            optionKey.SetValue("Height", this.Height);
            optionKey.SetValue("Width", this.Width);
            optionKey.SetValue("Left", this.Left);
            optionKey.SetValue("Top", this.Top);
            // The two panel heights are the splitter positions; Load writes them back to the same
            // panels.
            optionKey.SetValue("DlgUpperSplitter", panelTree.Height);
            optionKey.SetValue("DlgLowerSplitter", panelGrid.Height);

            // A tree selection is stored only for the dialog types that show the tree.
            if ((DlgType == Dormebex.Interfaces.DialogType.WALL) || (DlgType == Dormebex.Interfaces.DialogType.FLOOR) ||
                (DlgType == Dormebex.Interfaces.DialogType.REGISTER) || (DlgType == Dormebex.Interfaces.DialogType.LAYERATTR))
            {
                if (this.SteelProfTreeCtrl.MyTreeView != null)
                {
                    // The node's Tag must be a boxed int; the cast fails for any other type.
                    int selectedNodeValue = (int)this.SteelProfTreeCtrl.MyTreeView.SelectedNode.Tag;
                    if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_WALL)
                    {
                        // Some tags are stored shifted by one, so Load restores the following
                        // entry: on a wall, Tag 0 is saved as 1 and Tag 5 as 6; on a slab only 5
                        // becomes 6.
                        if (selectedNodeValue == 5 ||selectedNodeValue ==0)
                            selectedNodeValue++;
                    }
                    else if (elementtype == Dormebex.Interfaces.ElementType.PRE_PLANT_SLAB)
                    {
                        if (selectedNodeValue == 5)
                            selectedNodeValue++;
                    }
                    optionKey.SetValue("TreeSelected", selectedNodeValue);
                        
                }
            }
           
            if (this.SteelProfilePGCtrl.PropGrid != null)
            {
                // Stored as 1 or 0, which Load reads back with a default of 1.
                optionKey.SetValue("HelpVisible", this.SteelProfilePGCtrl.PropGrid.HelpVisible ? 1 : 0);
            }
            // Runs for every dialog type, whichever page was on show.
            pg_AnchorData.ConcreteblockLowerEdge.RemoveHashTab();
        }

        /// <summary>
        /// A saved key means the user has closed this dialog type before; otherwise the size is
        /// derived from dormerioRect. Position is restored before size.
        /// </summary>
        private void SteelProfileDlg_Load(object sender, System.EventArgs e)
        {
            RegistryKey optionKey = Registry.CurrentUser.OpenSubKey(m_regPath);
            if (optionKey != null)
            {
                // The casts rely on the values having been written as ints by Closing; a value of
                // another registry type would make the cast fail.
                this.Left = (int)optionKey.GetValue("Left", this.Left);
                this.Top = (int)optionKey.GetValue("Top", this.Top);

                this.Height = (int)optionKey.GetValue("Height", this.Height);
                this.Width = (int)optionKey.GetValue("Width", this.Width);

                panelTree.Height = (int)optionKey.GetValue("DlgUpperSplitter", panelTree.Height);
                panelGrid.Height = (int)optionKey.GetValue("DlgLowerSplitter", panelGrid.Height);

                if ((DlgType == Dormebex.Interfaces.DialogType.WALL) || (DlgType == Dormebex.Interfaces.DialogType.FLOOR) ||
                   (DlgType == Dormebex.Interfaces.DialogType.REGISTER) || (DlgType == Dormebex.Interfaces.DialogType.LAYERATTR))
                {
                    if (this.SteelProfTreeCtrl.MyTreeView != null)
                    {
                        // Used only when TreeSelected is missing: 1 for a wall dialog, 0 for the
                        // other tree types.
                        int selectedPGValue = 0;

                        if (DlgType == Dormebex.Interfaces.DialogType.WALL)
                            selectedPGValue = 1; //1 ist abhängig von enum DialogType. hier wäre opening in SteelProfilePGTreeCtrl.cs
                        
                        selectedPGValue = (int)optionKey.GetValue("TreeSelected", selectedPGValue);
                        // A top-level node whose Tag matches is selected, or its first child if it
                        // has any, and the search stops there. Otherwise its children are checked
                        // for the tag. The break inside the child loop leaves only that loop, so
                        // the outer loop carries on and a later top-level match would replace the
                        // selection.
                        for (int i = 0; i < this.SteelProfTreeCtrl.MyTreeView.Nodes.Count; i++)
                        {
                            if (((int)this.SteelProfTreeCtrl.MyTreeView.Nodes[i].Tag) == selectedPGValue)
                            {
                                if (this.SteelProfTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true) != 0)
                                {
                                    this.SteelProfTreeCtrl.MyTreeView.SelectedNode = this.SteelProfTreeCtrl.MyTreeView.Nodes[i].Nodes[0];
                                    break;
                                }
                                else
                                {
                                    this.SteelProfTreeCtrl.MyTreeView.SelectedNode = this.SteelProfTreeCtrl.MyTreeView.Nodes[i];
                                    break;
                                }
                            }
                            if (SteelProfTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true) != 0)
                            {
                                for (int iNode = 0; iNode < SteelProfTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true); iNode++)
                                {
                                    if (((int)SteelProfTreeCtrl.MyTreeView.Nodes[i].Nodes[iNode].Tag) == selectedPGValue)
                                    {
                                        this.SteelProfTreeCtrl.MyTreeView.SelectedNode = this.SteelProfTreeCtrl.MyTreeView.Nodes[i].Nodes[iNode];
                                        break;
                                    }
                                }
                            }
                        }
                    }
                }

                if (SteelProfilePGCtrl.PropGrid != null)
                {
                    // A missing value counts as 1, so help is shown by default.
                    int helpVisibleValue = (int)optionKey.GetValue("HelpVisible", 1);
                    SteelProfilePGCtrl.PropGrid.HelpVisible = (helpVisibleValue != 0 ? true : false);
                }
            }
            else
            {
                // Without a saved layout, the dialog takes the right 30 percent of the host
                // rectangle at full height. Example: Left 100, Width 1000, Top 50, Height 800
                // gives location (800, 50) and size 300 x 800. Integer division truncates.
                this.Location = new Point(dormerioRect.Left + ((dormerioRect.Width * 70) / 100),
                                          dormerioRect.Top);
                this.Size = new Size((dormerioRect.Width * 30) / 100,
                                      dormerioRect.Height);
                if (SteelProfTreeCtrl.MyTreeView != null)
                {
                    // Always searches for Tag 0 here, whatever the dialog type, unlike the
                    // saved-key branch, which defaults to 1 for walls.
                    int selectedPGValue = 0;
                    
                    for (int i = 0; i < SteelProfTreeCtrl.MyTreeView.Nodes.Count; i++)
                    {
                        if (((int)SteelProfTreeCtrl.MyTreeView.Nodes[i].Tag) == selectedPGValue)
                        {
                            if (SteelProfTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true) != 0)
                            {
                                SteelProfTreeCtrl.MyTreeView.SelectedNode = SteelProfTreeCtrl.MyTreeView.Nodes[i].Nodes[0];
                                break;
                            }
                            else
                            {
                                SteelProfTreeCtrl.MyTreeView.SelectedNode = SteelProfTreeCtrl.MyTreeView.Nodes[i];
                                break;
                            }
                        }
                        if (SteelProfTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true) != 0)
                        {
                            for (int iNode = 0; iNode < SteelProfTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true); iNode++)
                            {
                                if (((int)SteelProfTreeCtrl.MyTreeView.Nodes[i].Nodes[iNode].Tag) == selectedPGValue)
                                {
                                    SteelProfTreeCtrl.MyTreeView.SelectedNode = SteelProfTreeCtrl.MyTreeView.Nodes[i].Nodes[iNode];
                                    break;
                                }
                            }
                        }
                    }
                }
            }

            // The single pages were bound in the constructor, before the host's values set their
            // visibility; Mono's grid builds its rows on binding, so they are built again here.
            SteelProfilePGCtrl.PropGrid.Refresh();

            // Button texts and title come from the string table at load time, replacing the texts
            // set from form resources.
            btnOK.Text = STR_TABLE.GetString("IDS_OK");
            btnCancel.Text = STR_TABLE.GetString("IDS_CANCEL");
            // Other element types keep the title taken from the form resources.
            switch (elementtype)
            {
                case Dormebex.Interfaces.ElementType.PRE_PLANT_WALL:
                    this.Text = STR_TABLE.GetString("IDS_STAHL_PROFIL_WAND");
                    break;
                case Dormebex.Interfaces.ElementType.PRE_PLANT_SLAB:
                    this.Text = STR_TABLE.GetString("IDS_STAHL_PROFIL_DECKE");
                    break;
            }
        }

        /// <summary>
        /// Unbinds the page before closing so the grid lets go of it, then returns OK; the edited
        /// values remain in the public page fields for the caller.
        /// </summary>
        private void btnOK_Click(object sender, System.EventArgs e)
        {
            SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = null;
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Same unbinding as OK; the page objects keep whatever was edited, and only the result
        /// tells the caller to discard them.
        /// </summary>
        private void btnCancel_Click(object sender, System.EventArgs e)
        {
            SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = null;
            this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.Close();
        }
        #endregion

        /// <summary>
        /// Each case sets the title and picture and binds the matching page. Einbauteilparameter
        /// only changes title and picture and leaves the previously bound page in the grid. Unknown
        /// items fall back to the profile page.
        /// </summary>
        private void SteelProfTreeCtrl_SelectedFloorItemChange(object sender, SteelProfileFloorTreeItems item)
        {
            switch (item)
            {
                case SteelProfileFloorTreeItems.Profilparameter:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_PROFIL_PARAM");
                    aktiveGrafik_UC1.DrawPictureInGraphic("STEELPROF_F", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_SteelProfData;
                    break;

                case SteelProfileFloorTreeItems.Oeffnugsparameter:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_OEFFNUNGS_PARAM");
                    aktiveGrafik_UC1.DrawPictureInGraphic("TRIMM_F", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_TrimmData;
                    break;

                case SteelProfileFloorTreeItems.Einbauteilparameter:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_PARAM");
                    aktiveGrafik_UC1.DrawPictureInGraphic("ANCHOR_F", "");
                    break;

                case SteelProfileFloorTreeItems.MontageabhebeAnker:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_MONTAGE_ABHEBE");
                    aktiveGrafik_UC1.DrawPictureInGraphic("ANCHOR_F", "");

                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_FloorAnchorData;
                    break;

                case SteelProfileFloorTreeItems.Zusatzbewehrung:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_RANDEINFASSUNG");
                    aktiveGrafik_UC1.DrawPictureInGraphic("ADDBASEREINF_F", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_AddBaseReinfData;

                    break;
                default:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_PROFIL_PARAM");
                    aktiveGrafik_UC1.DrawPictureInGraphic("STEELPROF_F", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_SteelProfData;
                     break;
            }
        }

        /// <summary>
        /// Einbauteilparameter and Schalenanttribute do not rebind the grid, so the previous page
        /// stays editable under the new title; Schalenanttribute also leaves the picture unchanged.
        /// Profilschale binds the steel profile page.
        /// </summary>
        private void SteelProfTreeCtrl_SelectedWallItemChange(object sender, SteelProfileWallTreeItems item)
        {
            switch (item)
            {
                case SteelProfileWallTreeItems.Oeffnugsparameter:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_OEFFNUNGS_PARAM");
                    aktiveGrafik_UC1.DrawPictureInGraphic("TRIMM_W", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_TrimmData;
                    break;
                case SteelProfileWallTreeItems.Einbauteilparameter:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_PARAM");
                    aktiveGrafik_UC1.DrawPictureInGraphic("ANCHOR_W", "");
                    break;

                case SteelProfileWallTreeItems.Verankerungselemente:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_VERANKER");
                    aktiveGrafik_UC1.DrawPictureInGraphic("ANCHOR_W", "");
                    #region PGGrid
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_AnchorData;
                    #endregion
                    break;

                case SteelProfileWallTreeItems.Aussteifungselmente:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_EBT_AUSSTEIFUNG");
                    aktiveGrafik_UC1.DrawPictureInGraphic("STIFF_W", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_StiffData;
                    break;

                case SteelProfileWallTreeItems.Schalenanttribute:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_SCHALENATTRIBUTE");
                    break;

                case SteelProfileWallTreeItems.Aussenschale:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_SCHALENATTRIBUTE_AUSSEN");
                    aktiveGrafik_UC1.DrawPictureInGraphic("LAYERATT_W_A", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_LayerAttrib_Data_Auss;
                    break;

                case SteelProfileWallTreeItems.Profilschale:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_SCHALENATTRIBUTE_PROFIL");
                    aktiveGrafik_UC1.DrawPictureInGraphic("STEELPROF_W", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_SteelProfData;
                    break;

                case SteelProfileWallTreeItems.Innenschale:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_SCHALENATTRIBUTE_INNEN");
                    aktiveGrafik_UC1.DrawPictureInGraphic("LAYERATT_W_I", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_LayerAttrib_Data_Inn;
                    break;
                default:
                    lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_PROFIL_PARAM");
                    aktiveGrafik_UC1.DrawPictureInGraphic("STEELPROF_W", "");
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = this.pg_SteelProfData;
                    break;
            }
        }

        #region Event Behandlung
        /// <summary>
        /// Fired when the grid selection changes: an empty id switches the highlight off, any other
        /// id highlights the picture group with that id.
        /// </summary>
        private void SteelProfilePGCtrl_PGSelectedtemChange(object sender, string svg_id, string svgfile)
        {
            if (svg_id == string.Empty)
                aktiveGrafik_UC1.DeaktivierenAktiveGrafik();
                
            else
                aktiveGrafik_UC1.GroupObjectSuchenUndAktivieren(svg_id);
        }

        /// <summary>
        /// Reverse link from the picture: the clicked group's value selects the grid item of the
        /// same name. editaktiv is reset to false and the returned empty string is the result
        /// handed back to the picture.
        /// </summary>
        private object aktiveGrafik_UC1_WertFuerAktiveGONeu(ref string wert, ref bool editaktiv, ref string[] pd_string)
        {
            SteelProfilePGCtrl.SelectPgItem(wert);
            editaktiv = false;
            return string.Empty;
        }

        private void lbl_pgName_MouseDown(object sender, MouseEventArgs e)
        {
            // title_Click decides what the click hit; only a result of 1 toggles the help pane,
            // and Closing saves the new state.
            int Result = lbl_pgName.title_Click(e);

            if (Result == 1)
            {
                this.SteelProfilePGCtrl.PropGrid.HelpVisible = !this.SteelProfilePGCtrl.PropGrid.HelpVisible;
            }
        }

        /// <summary>
        /// Lets the grid step to the next tree entry; it always reports true.
        /// </summary>
        private bool SteelProfilePGCtrl_NextRegisterPage(object sender, System.EventArgs e)
        {
            SteelProfTreeCtrl.SelectNextPGItem();
            return true;
        }
        #endregion

        #region zuweisung globale PG Klasses
        /// <summary>
        /// Converts edge coordinates to a Rectangle. Example: left 100, right 1100, top 50, bottom
        /// 850 gives x 100, y 50, width 1000, height 800. Edges given in the wrong order produce a
        /// negative width or height.
        /// </summary>
        public static void SetDormerioRect(int left, int right, int top, int bottom)
        {
            dormerioRect = new Rectangle(left, top, right - left, bottom - top);
        }
        #endregion
        
        #region protected Member

        /// <summary>
        /// Escape behaves like Cancel: it unbinds the page, returns Cancel and closes. Returning
        /// true marks the key as handled, and any other key goes to the base handling.
        /// </summary>
        protected override bool ProcessCmdKey(ref System.Windows.Forms.Message msg, System.Windows.Forms.Keys keyData)
        {

            switch (keyData)
            {
                case System.Windows.Forms.Keys.Escape:
                    SteelProfilePGCtrl.PropGrid.NemPG_SelectedObject = null;
                    this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
                    this.Close();
                    return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }
        #endregion

        /// <summary>
        /// Repaints the title control so it is redrawn at the new width.
        /// </summary>
        private void SteelProfileDlg_Resize(object sender, EventArgs e)
        {
            lbl_pgName.Refresh();
        }
    }
    #endregion
}
