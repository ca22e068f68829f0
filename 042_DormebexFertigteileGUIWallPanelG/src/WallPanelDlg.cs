/*
 * Shows a tool-window dialog for precast wall-panel parameters in one of three modes, chosen by
 * the static DlgType before the dialog is constructed: division, fall-protection sleeves, or
 * element parameters. The constructor loads the string table and creates the property-grid data
 * objects for that mode. It then configures the active graphic from XML files under the ETC path
 * and sets the title, picture and grid object for the mode. At run time, tree selection swaps the
 * grid object and picture, a selected grid item highlights a graphic group, and clicks on some
 * graphic groups edit grid items. Size, splitter heights, help visibility and tree selection are
 * saved per mode under HKEY_CURRENT_USER on close and restored on load; a first open places the
 * dialog from dormerioRect.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

using System.Reflection;
using Microsoft.Win32;

using Dormebex.Interfaces;
using Dormebex.Resource;
using Dormebex.TypeConverters;
using Dormebex.FertigteileGUI.IxsaVex;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
	/// <summary>
	/// Dialog zum Einstellen der Wandtafel-Parameter.
	/// </summary>
	public class WallPanelDlg : System.Windows.Forms.Form
	{
		/// <summary>
		/// Read only by the constructor, which copies it into the catalog converter's static
		/// element type, so it must be set before the dialog is created.
		/// </summary>
		public static Dormebex.Interfaces.ElementType elementtype = Dormebex.Interfaces.ElementType.BEARBPALETTE_WallPanelElement;
		/// <summary>
		/// Read only by the constructor, which copies it into each of the six layer data objects.
		/// </summary>
		public static Dormebex.Interfaces.FertigteilType fertigteiltype= Dormebex.Interfaces.FertigteilType.FertigteilTyp_Stahlbeton;

		/// <summary>Art des anzuzeigenden Dialogs</summary>
		public static Dormebex.Interfaces.WallPanelDialogType DlgType = WallPanelDialogType.DlgType_Teilung;

		/// <summary>Dormerio Oberflächenrect</summary>
		public static Rectangle dormerioRect = new Rectangle (0,0,0,0);

		#region STRING TABELLE
		/// <summary>
		/// Filled by SetLanguage at the start of every constructor and shared with WallPanelDLGNew.
		/// Being static, the table of the most recently constructed dialog is the one in use.
		/// </summary>
		public static NemStringTable STR_TABLE;
		#endregion

		#region Event-Management Controls
		private System.Windows.Forms.Splitter splitter1;
		private System.Windows.Forms.Panel panelTree;
		private System.Windows.Forms.Panel panelGrid;
		private System.Windows.Forms.Panel panelPropGrid_In;

		private System.Windows.Forms.Splitter splitter2;
		private System.Windows.Forms.Panel panelPic;
		#endregion

		#region GLOBALE-Werte
		/// <summary>
		/// Stays null in the fall-protection sleeve mode, because the constructor creates only the
		/// sleeve data there.
		/// </summary>
		public PG_WallDesignAttrib_Data			pg_WallDesignAttribData;
		/// <summary>Massive Wandscheibe</summary>
		public PG_LayerAttrib_Data				pg_LayerAttrib_Data_massiv;
		/// <summary>Sandwich mit sichtbarer Schale</summary>
		public PG_LayerAttrib_Data				pg_LayerAttrib_Data_sandwich_sicht;
		/// <summary>Sandwich mit Dämmschale</summary>
		public PG_LayerAttrib_Data				pg_LayerAttrib_Data_sandwich_daemm;
		/// <summary>Sandwich mit unsichtbarer  Schale</summary>
		public PG_LayerAttrib_Data				pg_LayerAttrib_Data_sandwich_unsicht;
		/// <summary>Sockelelement</summary>
		public PG_LayerAttrib_Data				pg_LayerAttrib_Data_sockel;
		/// <summary>Vorsatzelement</summary>
		public PG_LayerAttrib_Data				pg_LayerAttrib_Data_vorsatz;
		public static int						modifikation = 0;				// 0=Teilung berechnen, 1 = Element modifizieren
		
		public static NmFtElementType			WaTa_Type = NmFtElementType.eftp_TypWAMassiv;
		public static bool						WaTa_sokel = false;
		public static bool						WaTa_vorsatz = false;
		
		
		/// <summary>
		/// Created together with the design and layer objects, so it is null in the sleeve mode.
		/// </summary>
		public PG_WandTafelEBT_Data				pg_WandTafelEBT_Data;
		/// <summary>
		/// Created only in the sleeve mode and null in the other two.
		/// </summary>
		public PG_WandAbsturzHuelsen_Data		pg_WandAbsturzHuelsen_Data;

		private Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC lbl_pgName;
		private Dormebex.DordaVik.UserControls.BasePG_Ctrl WallPanelPGCtrl;
		private WallPanelTree_Ctrl WallPanelTreeCtrl;

		#endregion

		/// <summary>
		/// Registry subkey below HKEY_CURRENT_USER, chosen per mode in the constructor. Each mode
		/// therefore keeps its own window geometry; Closing writes it and Load reads it.
		/// </summary>
		private string m_regPath;

		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Panel panel_Pic_In;
		private Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC aktiveGrafik_UC1;

		/// <summary>
		/// Name of the grid item currently being edited through the graphic. It is set when the
		/// graphic opens an edit box and is cleared after the value is written back.
		/// </summary>
		private string m_AktItem;


		#region	Konstruktor
		/// <summary>
		/// Order matters here: STR_TABLE must exist before the graphic is initialised and titles
		/// are read, and controls are only usable after InitializeComponent.
		/// </summary>
		public WallPanelDlg()
		{
			#region STRING TABELLE
			SetLanguage();
			#endregion

			#region Dialogobjekte
			if (DlgType == WallPanelDialogType.DlgType_Abstuerzung)
			{
				pg_WandAbsturzHuelsen_Data = new PG_WandAbsturzHuelsen_Data();
			}
			else
			{
				pg_WallDesignAttribData = new PG_WallDesignAttrib_Data();

				// The three sandwich objects share eftp_TypWASandwich and differ only in their
				// Layer value.
				pg_LayerAttrib_Data_massiv =			new PG_LayerAttrib_Data(NmFtElementType.eftp_TypWAMassiv);
				pg_LayerAttrib_Data_massiv.Fertigteiltype =		fertigteiltype;

				pg_LayerAttrib_Data_sandwich_sicht =	new PG_LayerAttrib_Data(NmFtElementType.eftp_TypWASandwich);
				pg_LayerAttrib_Data_sandwich_sicht.Fertigteiltype =	fertigteiltype;
				pg_LayerAttrib_Data_sandwich_sicht.Layer=	NmWaLayer.wall_layer_sichtschale;

				pg_LayerAttrib_Data_sandwich_daemm	=	new PG_LayerAttrib_Data(NmFtElementType.eftp_TypWASandwich);
				pg_LayerAttrib_Data_sandwich_daemm.Fertigteiltype =	fertigteiltype;
				pg_LayerAttrib_Data_sandwich_daemm.Layer=	NmWaLayer.wall_layer_daemmschale;
			
				pg_LayerAttrib_Data_sandwich_unsicht=	new PG_LayerAttrib_Data(NmFtElementType.eftp_TypWASandwich);
				pg_LayerAttrib_Data_sandwich_unsicht.Fertigteiltype=fertigteiltype;
				pg_LayerAttrib_Data_sandwich_unsicht.Layer	=NmWaLayer.wall_layer_unsichtschale;

				pg_LayerAttrib_Data_sockel =			new PG_LayerAttrib_Data(NmFtElementType.eftp_TypSockelelement);
				pg_LayerAttrib_Data_sockel.Fertigteiltype=fertigteiltype;

				pg_LayerAttrib_Data_vorsatz =			new PG_LayerAttrib_Data(NmFtElementType.eftp_TypVorsatzelement);
				pg_LayerAttrib_Data_vorsatz.Fertigteiltype=fertigteiltype;

				pg_WandTafelEBT_Data=		new PG_WandTafelEBT_Data();
			}

			// Hands the element type to the catalog type converter through its static field, so
			// converters used by the grid see the type of this dialog.
			Dormebex.TypeConverters.FertCatalog.Converter_4_Kataloge.m_iElemType	= elementtype;
			#endregion

			#region	start
			InitializeComponent();
			// Overrides the designer values for the title control: it is marked active and drawn
			// without arrows.
			lbl_pgName.IsActiv = true;
			lbl_pgName.DrawArrows = false;
			#endregion


			m_AktItem = string.Empty;
			string reg_path = NemAll_Reg.NSYST_GetResRegBaseStr ();
			string ETC_Path = NemAll_FileAccess.GetETCPath ();
			// The ETC path is joined to the subfolder without adding a separator. The SVG position
			// frame file and its folder are both handed to the graphic control.
			string full_path = ETC_Path + "Config.Net\\WallPanelGUI";
			string pos_rahmen_path = full_path + @"\GUI_Svg_Config.xml";
			aktiveGrafik_UC1.LoadKonfigurationFuerAktiveGrafik (pos_rahmen_path,full_path);
			aktiveGrafik_UC1.InitialisierenAktiveGrafik(STR_TABLE);

			// The division and sleeve modes hide the tree and its splitter, move the grid panel to
			// y 5 and shrink it by 5 pixels, and set the grid object directly. The element mode
			// keeps the tree, and its grid stays empty until a tree item is selected.
			switch ( DlgType )
			{
				case WallPanelDialogType.DlgType_Teilung:
					m_regPath = reg_path + @"\WallPanelGUI\WallDesignAttributes";
					// Dialog Teilung
					panelTree.Visible		= false;
					splitter1.Visible		= false;
					panelPropGrid_In.Top	= 5;
					panelPropGrid_In.Height -= 5;
					this.Text			= STR_TABLE.GetString("IDS_TEILUNGS_PARAM");
					lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_WAND_TAFEL");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject = pg_WallDesignAttribData;
					break;
				
				case WallPanelDialogType.DlgType_Abstuerzung:
					m_regPath = reg_path + @"\WallPanelGUI\WallAbsturzHuelsen";
					// Dialog Absturzhuelsen
					panelTree.Visible		= false;
					splitter1.Visible		= false;
					panelPropGrid_In.Top	= 5;
					panelPropGrid_In.Height -= 5;
					// The sleeve mode has no caption; its name shows only in the grid title box.
					this.Text			= "";
					lbl_pgName.TitleBoxName = STR_TABLE.GetString("IDS_ABSTURZ_HUELSEN");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDABSTHUE_B", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject = pg_WandAbsturzHuelsen_Data;
					// Absturzhülsen bleiben in der Reihenfolge des Attributobjekts PG_WandAbsturzHuelsen_Data
					WallPanelPGCtrl.PropGrid.PropertySort = PropertySort.NoSort;
					break;

				case WallPanelDialogType.DlgType_Element:
					this.Text = STR_TABLE.GetString("IDS_ELEMENT_PARAM");
					m_regPath = reg_path + @"\WallPanelGUI\ElementParameter";
					break;
			}
		}
		#endregion

		#region	RemoveAll
		/// <summary>
		/// Disposes the form and its child controls through Dispose(true).
		/// </summary>
		public void RemoveAll()
		{
			Dispose(true);
		}
		#endregion

		#region	Dispose
		/// <summary>
		/// Only forwards to the base class.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}
		#endregion


		#region	InitializeComponent
		/// <summary>
		/// Nearly every layout value is read from the form's resource file, so sizes, docking and
		/// texts are changed there. The event subscriptions in this method link the controls to the
		/// handlers below.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(WallPanelDlg));
			this.panelTree = new System.Windows.Forms.Panel();
			this.WallPanelTreeCtrl = new Dormebex.FertigteileGUI.WallPanelGUI.WallPanelTree_Ctrl();
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.panelGrid = new System.Windows.Forms.Panel();
			this.panelPropGrid_In = new System.Windows.Forms.Panel();
			this.WallPanelPGCtrl = new Dormebex.DordaVik.UserControls.BasePG_Ctrl();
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
			this.panelTree.Controls.Add(this.WallPanelTreeCtrl);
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
			// WallPanelTreeCtrl
			// 
			this.WallPanelTreeCtrl.AccessibleDescription = resources.GetString("WallPanelTreeCtrl.AccessibleDescription");
			this.WallPanelTreeCtrl.AccessibleName = resources.GetString("WallPanelTreeCtrl.AccessibleName");
			this.WallPanelTreeCtrl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("WallPanelTreeCtrl.Anchor")));
			this.WallPanelTreeCtrl.AutoScroll = ((bool)(resources.GetObject("WallPanelTreeCtrl.AutoScroll")));
			this.WallPanelTreeCtrl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("WallPanelTreeCtrl.AutoScrollMargin")));
			this.WallPanelTreeCtrl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("WallPanelTreeCtrl.AutoScrollMinSize")));
			this.WallPanelTreeCtrl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("WallPanelTreeCtrl.BackgroundImage")));
			this.WallPanelTreeCtrl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("WallPanelTreeCtrl.Dock")));
			this.WallPanelTreeCtrl.Enabled = ((bool)(resources.GetObject("WallPanelTreeCtrl.Enabled")));
			this.WallPanelTreeCtrl.Font = ((System.Drawing.Font)(resources.GetObject("WallPanelTreeCtrl.Font")));
			this.WallPanelTreeCtrl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("WallPanelTreeCtrl.ImeMode")));
			this.WallPanelTreeCtrl.Location = ((System.Drawing.Point)(resources.GetObject("WallPanelTreeCtrl.Location")));
			this.WallPanelTreeCtrl.Name = "WallPanelTreeCtrl";
			this.WallPanelTreeCtrl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("WallPanelTreeCtrl.RightToLeft")));
			this.WallPanelTreeCtrl.Size = ((System.Drawing.Size)(resources.GetObject("WallPanelTreeCtrl.Size")));
			this.WallPanelTreeCtrl.TabIndex = ((int)(resources.GetObject("WallPanelTreeCtrl.TabIndex")));
			this.WallPanelTreeCtrl.Visible = ((bool)(resources.GetObject("WallPanelTreeCtrl.Visible")));
			this.WallPanelTreeCtrl.SelectedWallItemChange += new Dormebex.FertigteileGUI.WallPanelGUI.WallPanelTree_Ctrl.SelectedWallItemChangeDelegate(this.WallPanelTreeCtrl_SelectedWallItemChange);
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
			this.panelPropGrid_In.Controls.Add(this.WallPanelPGCtrl);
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
			// WallPanelPGCtrl
			// 
			this.WallPanelPGCtrl.AccessibleDescription = resources.GetString("WallPanelPGCtrl.AccessibleDescription");
			this.WallPanelPGCtrl.AccessibleName = resources.GetString("WallPanelPGCtrl.AccessibleName");
			this.WallPanelPGCtrl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("WallPanelPGCtrl.Anchor")));
			this.WallPanelPGCtrl.AutoScroll = ((bool)(resources.GetObject("WallPanelPGCtrl.AutoScroll")));
			this.WallPanelPGCtrl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("WallPanelPGCtrl.AutoScrollMargin")));
			this.WallPanelPGCtrl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("WallPanelPGCtrl.AutoScrollMinSize")));
			this.WallPanelPGCtrl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("WallPanelPGCtrl.BackgroundImage")));
			this.WallPanelPGCtrl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("WallPanelPGCtrl.Dock")));
			this.WallPanelPGCtrl.Enabled = ((bool)(resources.GetObject("WallPanelPGCtrl.Enabled")));
			this.WallPanelPGCtrl.Font = ((System.Drawing.Font)(resources.GetObject("WallPanelPGCtrl.Font")));
			this.WallPanelPGCtrl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("WallPanelPGCtrl.ImeMode")));
			this.WallPanelPGCtrl.Location = ((System.Drawing.Point)(resources.GetObject("WallPanelPGCtrl.Location")));
			this.WallPanelPGCtrl.Name = "WallPanelPGCtrl";
			this.WallPanelPGCtrl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("WallPanelPGCtrl.RightToLeft")));
			this.WallPanelPGCtrl.Size = ((System.Drawing.Size)(resources.GetObject("WallPanelPGCtrl.Size")));
			this.WallPanelPGCtrl.TabIndex = ((int)(resources.GetObject("WallPanelPGCtrl.TabIndex")));
			this.WallPanelPGCtrl.Visible = ((bool)(resources.GetObject("WallPanelPGCtrl.Visible")));
			this.WallPanelPGCtrl.PGItemValueChange += new Dormebex.DordaVik.UserControls.BasePG_Ctrl.PropertyGridItemValueChange(this.WallPanelPGCtrl_PGItemValueChange);
			this.WallPanelPGCtrl.NextRegisterPage += new Dormebex.Delegates.BooleanEventHandler(this.WallPanelPGCtrl_NextRegisterPage);
			this.WallPanelPGCtrl.PGSelectedtemChange += new Dormebex.DordaVik.UserControls.BasePG_Ctrl.PropertyGridSelectedItemChange(this.WallPanelPGCtrl_PGSelectedtemChange);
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
			this.lbl_pgName.DrawHelp = true;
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
			this.aktiveGrafik_UC1.GroupObjectEditBoxSchliesen += new Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC.WindowStateDelegate(this.aktiveGrafik_UC1_GOEditBoxSchliesen);
			this.aktiveGrafik_UC1.WertFuerGroupObjectNeu += new Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC.WindowStateDelegateStringNeu(this.aktiveGrafik_UC1_WertFuerAktiveGONeu);
			// 
			// WallPanelDlg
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
			this.Name = "WallPanelDlg";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Resize += new System.EventHandler(this.WallPanelDlg_Resize);
			this.Closing += new System.ComponentModel.CancelEventHandler(this.WallPanelDlg_Closing);
			this.Load += new System.EventHandler(this.WallPanelDlg_Load);
			this.panelTree.ResumeLayout(false);
			this.panelGrid.ResumeLayout(false);
			this.panelPropGrid_In.ResumeLayout(false);
			this.panelPic.ResumeLayout(false);
			this.panel_Pic_In.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#region SetLanguage
		/// <summary>
		/// The thread language is set before the table is loaded, so the table's strings match that
		/// language.
		/// </summary>
		private void SetLanguage()
		{
			NemAll_UtilityLanguage.SetLanguageForThread ();
			// The design and layer pages' converters read the table through WallPanelDLGNew.
			STR_TABLE= WallPanelDLGNew.STR_TABLE= new NemStringTable (System.Reflection.Assembly.GetExecutingAssembly(),"WallPanelGUIStringTable");
		}
		#endregion

		#region Event-Management F_WallPanelDlg
		/// <summary>
		/// Runs on every close, whether by OK, Cancel or Escape. CreateSubKey creates the key on
		/// the first close. The splitter values stored are the heights of the tree and grid panels.
		/// </summary>
		private void WallPanelDlg_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			RegistryKey key = Registry.CurrentUser.CreateSubKey (m_regPath);
			key.SetValue ( "Height", this.Height);
			key.SetValue ( "Width", this.Width );
			key.SetValue ( "Left", this.Left );
			key.SetValue ( "Top", this.Top );
			key.SetValue ( "DlgUpperSplitter", panelTree.Height);
			key.SetValue ( "DlgLowerSplitter", panelGrid.Height);

			// den letzten Selektierten Baumeintrag hinterlegen
			if ((DlgType == WallPanelDialogType.DlgType_Element) && (WallPanelTreeCtrl.MyTreeView != null))
			{

				// Tree node Tags are ints that identify the pages.
				int nodenr = (int) WallPanelTreeCtrl.MyTreeView.SelectedNode.Tag;
				// Der Treeeintrag ist 2, deshalb 3
				if (nodenr == 2)
					nodenr++;

				key.SetValue ( "TreeSelected", nodenr);
			}

			// die HelpVisible-Eigenschaft hinterlegen
			if (WallPanelPGCtrl.PropGrid != null)
				key.SetValue ( "HelpVisible", ((System.Windows.Forms.PropertyGrid)WallPanelPGCtrl.PropGrid).HelpVisible ? 1 : 0);

		}

		/// <summary>
		/// Restores what Closing stored. It also sets the button texts and moves focus to the grid.
		/// </summary>
		private void WallPanelDlg_Load(object sender, System.EventArgs e)
		{
			// OpenSubKey returns null before the first close of this dialog type, so placement
			// then comes from dormerioRect instead.
			RegistryKey key = Registry.CurrentUser.OpenSubKey (m_regPath);
			if (key != null)
			{
				// Each value falls back to the current value when its name is missing. The int
				// casts match the ints that Closing writes.
				this.Left = (int ) key.GetValue ( "Left", this.Left); 
				this.Top = (int) key.GetValue ("Top", this.Top ); 
				this.Height = (int) key.GetValue ("Height", this.Height ); 
				this.Width = (int) key.GetValue ("Width", this.Width ); 
				panelTree.Height = (int) key.GetValue ("DlgUpperSplitter", panelTree.Height ); 
				panelGrid.Height = (int) key.GetValue ("DlgLowerSplitter", panelGrid.Height); 

				// den letzten Selektierten Baumeintrag aktuallisieren
				if ((DlgType == WallPanelDialogType.DlgType_Element) && (WallPanelTreeCtrl.MyTreeView != null))
				{
					int nodenr = 0;
					// A missing entry gives 0; Select_Node then picks the node tagged 0, or the
					// first node if no node has that tag.
					nodenr  = (int) key.GetValue ("TreeSelected", nodenr);
					Select_Node(nodenr);
				}

				// die HelpVisible-Eigenschaft aktualisieren
				if (WallPanelPGCtrl.PropGrid != null)
					((System.Windows.Forms.PropertyGrid)WallPanelPGCtrl.PropGrid).HelpVisible = ( (int) key.GetValue ("HelpVisible", 1) == 0 ? false : true );

			}
			else
			{
				// kein Eintrag in der Registrierungsdatei vorhanden
				if (DlgType == WallPanelDialogType.DlgType_Abstuerzung)
				{
					// Size is set before panelGrid.Height, so this.Height is already the new
					// height. For dormerioRect (0,0,1000,800) the dialog sits at (650,0) with size
					// 350x560, and panelGrid gets 196.
					Location=		  new Point	( dormerioRect.Left+dormerioRect.Width * 65/100, dormerioRect.Top);
					Size=			  new Size	( dormerioRect.Width * 35/100, dormerioRect.Height * 70/100);
					panelGrid.Height = this.Height * 35/100;
				}
				else
				{
					// With dormerioRect (0,0,1000,800) this gives location (700,0) and size 300x800.
					Location=		  new Point	( dormerioRect.Left+dormerioRect.Width * 70/100, dormerioRect.Top);
					Size=			  new Size	( dormerioRect.Width * 30/100, dormerioRect.Height * 100/100);
				}

				// den ersten Eintrag des Treeview selektieren
				if ((DlgType == WallPanelDialogType.DlgType_Element) && (WallPanelTreeCtrl.MyTreeView != null))
				{
					int nodenr = 0;
					// Same lookup as the restored case, with Tag 0.
					Select_Node(nodenr);
				}

			}

			// Texte für die Buttons
			btnOK.Text		= STR_TABLE.GetString("IDS_OK");
			// These texts replace the button texts from the resource file.
			btnCancel.Text	= STR_TABLE.GetString("IDS_CANCEL");

			// den Focus auf das erste Attribut setzen (obwohl der Focus dort schon liegt).
			WallPanelPGCtrl.PropGrid.Select();
			
		}
																						
		/// <summary>
		/// The data objects stay public fields, so the caller reads them after checking
		/// DialogResult. OK and Cancel differ only in the result; nothing here reverts edits made
		/// in the grid.
		/// </summary>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			// PG zum Nullen
			WallPanelPGCtrl.PropGrid.NemPG_SelectedObject	=	null;
			DialogResult	=	DialogResult.OK;
			Close ();
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			// PG zum Nullen
			WallPanelPGCtrl.PropGrid.NemPG_SelectedObject	=	null;
			DialogResult	=	DialogResult.Cancel;
			Close ();
		}
		#endregion

		#region Event-Management Baum und PG
		/// <summary>
		/// Each case sets the title, the default picture and the grid object for one page. Items
		/// without a case leave all three unchanged.
		/// </summary>
		private void WallPanelTreeCtrl_SelectedWallItemChange(object sender, WallPanelTreeItems item)
		{
			switch (item)
			{
				case WallPanelTreeItems.Allgemein :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_ALLGEMEIN");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject = pg_WallDesignAttribData;
					break;
				
				case WallPanelTreeItems.Wandtafel_Massiv :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_WANDTAFEL_MASSIV");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL_MASSIV", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject = pg_LayerAttrib_Data_massiv;
					break;

				case WallPanelTreeItems.Wandtafel_Sandwich_SichtbareSchale :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_SCHALE_SICHTBAR");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL_SANDWICH_SICHT", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject = pg_LayerAttrib_Data_sandwich_sicht;
					break;

				case WallPanelTreeItems.Wandtafel_Sandwich_DaemSchale :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_SCHALE_DAEMM");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL_SANDWICH_DAEMM", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject =	pg_LayerAttrib_Data_sandwich_daemm;
					break;

				case WallPanelTreeItems.Wandtafel_Sandwich_UnsichtbareSchale :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_SCHALE_UNSICHTBAR");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL_SANDWICH_UNSICHT", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject =	pg_LayerAttrib_Data_sandwich_unsicht;
					break;

				case WallPanelTreeItems.Sockelelement :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_SOCKEL_ELEMENT");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL_SOCKEL", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject	=	pg_LayerAttrib_Data_sockel;
					break;

				case WallPanelTreeItems.Vorsatzelement :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_VORSATZ_ELEMENT");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL_VORSATZ", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject =	pg_LayerAttrib_Data_vorsatz;
					break;

				case WallPanelTreeItems.Einbauteile :
					lbl_pgName.TitleBoxName =	STR_TABLE.GetString("IDS_PG_EINBAUTEILE");
					aktiveGrafik_UC1.DrawPictureInGraphic ("WANDTAFEL_EBT", "");		// Bild, wenn nichts selectiert ist
					WallPanelPGCtrl.PropGrid.NemPG_SelectedObject	=	pg_WandTafelEBT_Data;
					break;
			}
		}

		/// <summary>
		/// An empty id clears the graphic's highlight; any other id highlights the group with that
		/// id.
		/// </summary>
		private void WallPanelPGCtrl_PGSelectedtemChange(object sender, string svg_id, string activesvgfile)
		{
			if (svg_id == string.Empty)
			{
				aktiveGrafik_UC1.DeaktivierenAktiveGrafik();
			}
			else
			{
				aktiveGrafik_UC1.GroupObjectSuchenUndAktivieren (svg_id);
			}
		}

		/// <summary>
		/// In the element mode, changing any of the three design properties rebuilds the tree and
		/// reselects the previous page by its Tag. If that page no longer exists, Select_Node picks
		/// the first node.
		/// </summary>
		private void WallPanelPGCtrl_PGItemValueChange(object sender, System.Windows.Forms.PropertyValueChangedEventArgs e)
		{
			if (e.ChangedItem.PropertyDescriptor.ComponentType == typeof(PG_WallDesignAttrib_Data))
			{
				// umqpunden der Lupe im Elementdialog
				if ((DlgType == WallPanelDialogType.DlgType_Element) && 
					((e.ChangedItem.PropertyDescriptor.Name == "TypeStdEle") || 
					(e.ChangedItem.PropertyDescriptor.Name == "CreateBaseEle") ||
					(e.ChangedItem.PropertyDescriptor.Name == "CreateCurtainEle")) && (WallPanelTreeCtrl.MyTreeView != null))
				{
					// letzte Selektierten Baumeintrag holen
					int nodenr = (int) WallPanelTreeCtrl.MyTreeView.SelectedNode.Tag;
					// Baum erneuern
					WallPanelTreeCtrl.WallTree_Refresh();
					// letzte Selektierte Baumeintrag selektieren
					Select_Node(nodenr);
				}
			}

			else if (e.ChangedItem.PropertyDescriptor.ComponentType == typeof(PG_WandAbsturzHuelsen_Data))
			{
				if ((DlgType == WallPanelDialogType.DlgType_Abstuerzung) && (e.ChangedItem.PropertyDescriptor.Name == "Side"))
				{
					// Side values 0, 1 and 2 show the B, S and U pictures. Any other value keeps
					// the current picture.
					switch ((int) e.ChangedItem.Value)
					{
						case (0):
							aktiveGrafik_UC1.DrawPictureInGraphic ("WANDABSTHUE_B", "");
							break;
						case (1):
							aktiveGrafik_UC1.DrawPictureInGraphic ("WANDABSTHUE_S", "");
							break;
						case (2):
							aktiveGrafik_UC1.DrawPictureInGraphic ("WANDABSTHUE_U", "");
							break;
					}
					// Runs after every Side change, so group HUE01 is highlighted in whichever
					// picture is shown.
					aktiveGrafik_UC1.GroupObjectSuchenUndAktivieren ("HUE01");
				}
			}

		}

		/// <summary>
		/// Sucht das TreeviewItem selected_node und selektiert es.
		/// </summary>
		/// <param name="selected_node">Id = Parameter, Eintrag wird selektiert</param>
		private void Select_Node(int selected_node)
		{
			// Matches Tags at the top level and one level of children; deeper nodes are not
			// searched. A matching top-level node with children selects its first child instead.
			// Without a match (a page of the other wall type) the first node is selected.
			// Every Tag has to be an int.
			if (WallPanelTreeCtrl.MyTreeView != null)
			{
				// alle Nodes mit drin
				for (int i = 0; i <  WallPanelTreeCtrl.MyTreeView.Nodes.Count; i++)
				{
					// The top-level Tag is compared first. A top-level match with children selects
					// the child at index 0.
					if ((int) WallPanelTreeCtrl.MyTreeView.Nodes[i].Tag == selected_node)
					{
						// gefunden
						if (WallPanelTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true) != 0)
						{
							WallPanelTreeCtrl.MyTreeView.SelectedNode = WallPanelTreeCtrl.MyTreeView.Nodes[i].Nodes[0];
						}
						else
						{
							WallPanelTreeCtrl.MyTreeView.SelectedNode = WallPanelTreeCtrl.MyTreeView.Nodes[i];
						}
						break;
					}
					else if (WallPanelTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true) != 0)
					{
						// Suche in den Childs
						for (int j = 0; j <  WallPanelTreeCtrl.MyTreeView.Nodes[i].GetNodeCount(true); j++)
						{
							if ((int) WallPanelTreeCtrl.MyTreeView.Nodes[i].Nodes[j].Tag == selected_node)
							{
								// gefunden
								WallPanelTreeCtrl.MyTreeView.SelectedNode = WallPanelTreeCtrl.MyTreeView.Nodes[i].Nodes[j];
								// This break ends only the child loop, so the scan continues with
								// the remaining top-level nodes.
								break;
							}
						}
					}
				}
				// The fallback applies only when no node is selected at all. If nothing matched
				// but a node was already selected, that node stays selected.
				if (WallPanelTreeCtrl.MyTreeView.SelectedNode == null)
					WallPanelTreeCtrl.MyTreeView.SelectedNode = WallPanelTreeCtrl.MyTreeView.Nodes[0];
			}
		}
		#endregion

		#region Event-Management AktiveGrafik
		/// <summary>
		/// Called when a group in the graphic is clicked. In the sleeve mode only HUE02 and HUE03
		/// open an edit box: the returned text comes from SelectPgItem, and the id is remembered
		/// for the write-back. Every other group gets an empty string and no edit box.
		/// </summary>
		private object aktiveGrafik_UC1_WertFuerAktiveGONeu(ref string wert, ref bool editaktiv, ref string[] pd_string)
		{
			// Die Feldnamene der Attributtabelle werden mit Wert verglichen.
			// Die Werte wird dazu passendem Parameter uebergeben.
			string rueckgabewert = string.Empty;
			editaktiv = false;

			if (DlgType == WallPanelDialogType.DlgType_Abstuerzung)
			{
				if (wert == "HUE02" || wert == "HUE03")
				{
					rueckgabewert = WallPanelPGCtrl.SelectPgItem(wert);
					editaktiv = true;
					m_AktItem = wert;
				}
			}
			return rueckgabewert;
		}
		private void aktiveGrafik_UC1_GOEditBoxSchliesen (ref string wert)
		{
			// Writes the edit box value into the item remembered when the box opened, then forgets
			// that item.
			WallPanelPGCtrl.SetPGItemValue (m_AktItem, wert);
			m_AktItem = string.Empty;
		}
		
		#endregion
		private void lbl_pgName_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			// title_Click reports which part of the title box was hit. Index 1 toggles the grid's
			// help pane, and Closing saves that state.
			int iIdx = lbl_pgName.title_Click( e);

			if (iIdx==1)
				WallPanelPGCtrl.PropGrid.HelpVisible = !WallPanelPGCtrl.PropGrid.HelpVisible;
		}

		#region Event-Management PropGrid
		private bool WallPanelPGCtrl_NextRegisterPage (object sender, EventArgs e)
		{
			// Lets the grid hand over to the tree, which moves on to the next page. Returning true
			// reports the event as handled.
			WallPanelTreeCtrl.SelectNextPGItem ();
			return true;
		}
		#endregion

		#region Override ProcessCmdKey
		public static void SetDormerioRect(int left, int right, int top, int bottom)
		{
			// Converts edge coordinates to a Rectangle; for example, (100, 1100, 50, 850) gives
			// position (100,50) and size 1000x800. Load uses it only when no registry key exists
			// yet.
			dormerioRect = new Rectangle (left, top, right - left, bottom - top);
		}

		// Message verarbeiten
		protected override bool ProcessCmdKey (ref Message msg, Keys keyData)
		{
			// Escape is caught before the focused control sees it and closes the dialog like
			// Cancel. Returning true stops further handling of the key.
			if (keyData == Keys.Escape)
			{
				// Aenderungen wie Cancel uebernehmen 
				// PG zum Nullen
				WallPanelPGCtrl.PropGrid.NemPG_SelectedObject	=	null;
				DialogResult	=	DialogResult.Cancel;
				Close ();
				return true;
			}
			return base.ProcessCmdKey(ref msg, keyData);
		}
		#endregion

		private void WallPanelDlg_Resize(object sender, System.EventArgs e)
		{	
			// Repaints the title box, since its drawing depends on the new width.
			lbl_pgName.Refresh();
		}

	}
}
