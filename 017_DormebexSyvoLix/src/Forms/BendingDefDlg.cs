/*
 * Lets the user pick a bending type and edit its parameters: a type list, a property grid bound to
 * pg_Bending_Data, and an active graphic with one drawing per type. Picking a type in the list, or
 * changing the type property in the grid, redraws the graphic and retitles the grid. Selecting a
 * grid item highlights the matching group object in the graphic, and editing a group object in the
 * graphic writes the value back into the grid item. Window bounds, panel heights and help
 * visibility are read from a current-user registry key on load and written back on closing.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

using Dormebex.SyvoLix.StringTables;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.Interfaces;

namespace Dormebex.SyvoLix.Forms
{
	public class BendingDefDlg : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Panel panelListView;
		private System.Windows.Forms.Panel panelPG;
		private System.Windows.Forms.Panel panelPG_In;
		private Dormebex.DordaVik.UserControls.BasePG_Ctrl BendingPG_Ctrl;
		private System.Windows.Forms.Splitter splitter2;
		private System.Windows.Forms.Panel panelAktGrf;
		private System.Windows.Forms.Panel panelAktGrf_In;
		private Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC aktiveGrafik_UC1;
		/// <summary>
		/// Registry subkey built in the constructor; Load only opens it, while Closing creates it
		/// if it is missing.
		/// </summary>
		private string m_regPath;

		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.ImageList imageList1;

		/// <summary>
		/// Ten graphic ids: indices 0 to 8 hold one drawing per bending type as used by SetGrafik,
		/// and index 9 holds the drawing shown for grid items whose id contains "BH".
		/// </summary>
		private string[]	m_AktGrfArray;
		
		/// <summary>
		/// Id of the drawing currently shown; the grid selection handler compares it with index 9
		/// to decide whether to switch drawings.
		/// </summary>
		private string m_AktGrf;
		/// <summary>
		/// Grid item name remembered when the graphic asks for a value, used and cleared when its
		/// edit box closes.
		/// </summary>
		private string m_AktItem;
		private System.Windows.Forms.Splitter splitter1;
		private System.Windows.Forms.Panel panelListView_In;
		private Dormebex.SyvoLix.UserControls.BendingTypeCtrl bendingTypeListCtrl;
		private Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC lblGridName;
		/// <summary>
		/// Object shown in the grid; its Typ picks the list entry and the drawing.
		/// </summary>
		public PG_Bending_Data pg_Bending_Data;

		public BendingDefDlg()
		{
			InitializeComponent();

			// Runs after InitializeComponent, so it overrides the designer values IsActiv = false
			// and DrawArrows = true.
			lblGridName.IsActiv = true;
			lblGridName.DrawArrows = false;

			m_AktGrfArray = new string[10];
			// Builds "BF_0" plus the index, e.g. i = 3 gives "BF_03"; index 9 is filled separately
			// below.
			for(int i = 0; i < 9; i++)
			{
				m_AktGrfArray[i] = "BF_0" + i.ToString();
			}
			m_AktGrfArray[9] = "BF_HA";
			m_AktItem = string.Empty;

			string path = NemAll_Reg.NSYST_GetResRegBaseStr();
			m_regPath = path + @"\IxsaVex\BendingDef";

			pg_Bending_Data = new PG_Bending_Data();
		}

		/// <summary>
		/// Rebinds the grid to pg_Bending_Data and selects the list entry whose index equals the
		/// enum value of Typ, the same mapping the list handler casts back.
		/// </summary>
		public void SetPG()
		{
			if(pg_Bending_Data != null)
			{
				BendingPG_Ctrl.PropGrid.NemPG_SelectedObject = pg_Bending_Data;
			}

			bendingTypeListCtrl.Selected_Item = (int)pg_Bending_Data.Typ;
		}
		/// <summary>
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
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

		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(BendingDefDlg));
			this.panelListView = new System.Windows.Forms.Panel();
			this.panelListView_In = new System.Windows.Forms.Panel();
			this.bendingTypeListCtrl = new Dormebex.SyvoLix.UserControls.BendingTypeCtrl();
			this.panelPG = new System.Windows.Forms.Panel();
			this.panelPG_In = new System.Windows.Forms.Panel();
			this.BendingPG_Ctrl = new Dormebex.DordaVik.UserControls.BasePG_Ctrl();
			this.lblGridName = new Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_Title_UC();
			this.splitter2 = new System.Windows.Forms.Splitter();
			this.panelAktGrf = new System.Windows.Forms.Panel();
			this.btnCancel = new System.Windows.Forms.Button();
			this.btnOK = new System.Windows.Forms.Button();
			this.panelAktGrf_In = new System.Windows.Forms.Panel();
			this.aktiveGrafik_UC1 = new Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.panelListView.SuspendLayout();
			this.panelListView_In.SuspendLayout();
			this.panelPG.SuspendLayout();
			this.panelPG_In.SuspendLayout();
			this.panelAktGrf.SuspendLayout();
			this.panelAktGrf_In.SuspendLayout();
			this.SuspendLayout();
			// 
			// panelListView
			// 
			this.panelListView.AccessibleDescription = resources.GetString("panelListView.AccessibleDescription");
			this.panelListView.AccessibleName = resources.GetString("panelListView.AccessibleName");
			this.panelListView.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelListView.Anchor")));
			this.panelListView.AutoScroll = ((bool)(resources.GetObject("panelListView.AutoScroll")));
			this.panelListView.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelListView.AutoScrollMargin")));
			this.panelListView.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelListView.AutoScrollMinSize")));
			this.panelListView.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelListView.BackgroundImage")));
			this.panelListView.Controls.Add(this.panelListView_In);
			this.panelListView.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelListView.Dock")));
			this.panelListView.Enabled = ((bool)(resources.GetObject("panelListView.Enabled")));
			this.panelListView.Font = ((System.Drawing.Font)(resources.GetObject("panelListView.Font")));
			this.panelListView.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelListView.ImeMode")));
			this.panelListView.Location = ((System.Drawing.Point)(resources.GetObject("panelListView.Location")));
			this.panelListView.Name = "panelListView";
			this.panelListView.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelListView.RightToLeft")));
			this.panelListView.Size = ((System.Drawing.Size)(resources.GetObject("panelListView.Size")));
			this.panelListView.TabIndex = ((int)(resources.GetObject("panelListView.TabIndex")));
			this.panelListView.Text = resources.GetString("panelListView.Text");
			this.panelListView.Visible = ((bool)(resources.GetObject("panelListView.Visible")));
			// 
			// panelListView_In
			// 
			this.panelListView_In.AccessibleDescription = resources.GetString("panelListView_In.AccessibleDescription");
			this.panelListView_In.AccessibleName = resources.GetString("panelListView_In.AccessibleName");
			this.panelListView_In.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelListView_In.Anchor")));
			this.panelListView_In.AutoScroll = ((bool)(resources.GetObject("panelListView_In.AutoScroll")));
			this.panelListView_In.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelListView_In.AutoScrollMargin")));
			this.panelListView_In.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelListView_In.AutoScrollMinSize")));
			this.panelListView_In.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelListView_In.BackgroundImage")));
			this.panelListView_In.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panelListView_In.Controls.Add(this.bendingTypeListCtrl);
			this.panelListView_In.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelListView_In.Dock")));
			this.panelListView_In.Enabled = ((bool)(resources.GetObject("panelListView_In.Enabled")));
			this.panelListView_In.Font = ((System.Drawing.Font)(resources.GetObject("panelListView_In.Font")));
			this.panelListView_In.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelListView_In.ImeMode")));
			this.panelListView_In.Location = ((System.Drawing.Point)(resources.GetObject("panelListView_In.Location")));
			this.panelListView_In.Name = "panelListView_In";
			this.panelListView_In.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelListView_In.RightToLeft")));
			this.panelListView_In.Size = ((System.Drawing.Size)(resources.GetObject("panelListView_In.Size")));
			this.panelListView_In.TabIndex = ((int)(resources.GetObject("panelListView_In.TabIndex")));
			this.panelListView_In.Text = resources.GetString("panelListView_In.Text");
			this.panelListView_In.Visible = ((bool)(resources.GetObject("panelListView_In.Visible")));
			// 
			// bendingTypeListCtrl
			// 
			this.bendingTypeListCtrl.AccessibleDescription = resources.GetString("bendingTypeListCtrl.AccessibleDescription");
			this.bendingTypeListCtrl.AccessibleName = resources.GetString("bendingTypeListCtrl.AccessibleName");
			this.bendingTypeListCtrl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("bendingTypeListCtrl.Anchor")));
			this.bendingTypeListCtrl.AutoScroll = ((bool)(resources.GetObject("bendingTypeListCtrl.AutoScroll")));
			this.bendingTypeListCtrl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("bendingTypeListCtrl.AutoScrollMargin")));
			this.bendingTypeListCtrl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("bendingTypeListCtrl.AutoScrollMinSize")));
			this.bendingTypeListCtrl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("bendingTypeListCtrl.BackgroundImage")));
			this.bendingTypeListCtrl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("bendingTypeListCtrl.Dock")));
			this.bendingTypeListCtrl.Enabled = ((bool)(resources.GetObject("bendingTypeListCtrl.Enabled")));
			this.bendingTypeListCtrl.Font = ((System.Drawing.Font)(resources.GetObject("bendingTypeListCtrl.Font")));
			this.bendingTypeListCtrl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("bendingTypeListCtrl.ImeMode")));
			this.bendingTypeListCtrl.Location = ((System.Drawing.Point)(resources.GetObject("bendingTypeListCtrl.Location")));
			this.bendingTypeListCtrl.Name = "bendingTypeListCtrl";
			this.bendingTypeListCtrl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("bendingTypeListCtrl.RightToLeft")));
			this.bendingTypeListCtrl.Selected_Item = 0;
			this.bendingTypeListCtrl.Size = ((System.Drawing.Size)(resources.GetObject("bendingTypeListCtrl.Size")));
			this.bendingTypeListCtrl.TabIndex = ((int)(resources.GetObject("bendingTypeListCtrl.TabIndex")));
			this.bendingTypeListCtrl.Visible = ((bool)(resources.GetObject("bendingTypeListCtrl.Visible")));
			this.bendingTypeListCtrl.SelectedViewItemChange += new Dormebex.SyvoLix.UserControls.BendingTypeCtrl.SelectedViewItemChangeDelegate(this.bendingTypeListCtrl_SelectedViewItemChange);
			// 
			// panelPG
			// 
			this.panelPG.AccessibleDescription = resources.GetString("panelPG.AccessibleDescription");
			this.panelPG.AccessibleName = resources.GetString("panelPG.AccessibleName");
			this.panelPG.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelPG.Anchor")));
			this.panelPG.AutoScroll = ((bool)(resources.GetObject("panelPG.AutoScroll")));
			this.panelPG.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelPG.AutoScrollMargin")));
			this.panelPG.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelPG.AutoScrollMinSize")));
			this.panelPG.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelPG.BackgroundImage")));
			this.panelPG.Controls.Add(this.panelPG_In);
			this.panelPG.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelPG.Dock")));
			this.panelPG.Enabled = ((bool)(resources.GetObject("panelPG.Enabled")));
			this.panelPG.Font = ((System.Drawing.Font)(resources.GetObject("panelPG.Font")));
			this.panelPG.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelPG.ImeMode")));
			this.panelPG.Location = ((System.Drawing.Point)(resources.GetObject("panelPG.Location")));
			this.panelPG.Name = "panelPG";
			this.panelPG.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelPG.RightToLeft")));
			this.panelPG.Size = ((System.Drawing.Size)(resources.GetObject("panelPG.Size")));
			this.panelPG.TabIndex = ((int)(resources.GetObject("panelPG.TabIndex")));
			this.panelPG.Text = resources.GetString("panelPG.Text");
			this.panelPG.Visible = ((bool)(resources.GetObject("panelPG.Visible")));
			// 
			// panelPG_In
			// 
			this.panelPG_In.AccessibleDescription = resources.GetString("panelPG_In.AccessibleDescription");
			this.panelPG_In.AccessibleName = resources.GetString("panelPG_In.AccessibleName");
			this.panelPG_In.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelPG_In.Anchor")));
			this.panelPG_In.AutoScroll = ((bool)(resources.GetObject("panelPG_In.AutoScroll")));
			this.panelPG_In.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelPG_In.AutoScrollMargin")));
			this.panelPG_In.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelPG_In.AutoScrollMinSize")));
			this.panelPG_In.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelPG_In.BackgroundImage")));
			this.panelPG_In.Controls.Add(this.BendingPG_Ctrl);
			this.panelPG_In.Controls.Add(this.lblGridName);
			this.panelPG_In.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelPG_In.Dock")));
			this.panelPG_In.Enabled = ((bool)(resources.GetObject("panelPG_In.Enabled")));
			this.panelPG_In.Font = ((System.Drawing.Font)(resources.GetObject("panelPG_In.Font")));
			this.panelPG_In.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelPG_In.ImeMode")));
			this.panelPG_In.Location = ((System.Drawing.Point)(resources.GetObject("panelPG_In.Location")));
			this.panelPG_In.Name = "panelPG_In";
			this.panelPG_In.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelPG_In.RightToLeft")));
			this.panelPG_In.Size = ((System.Drawing.Size)(resources.GetObject("panelPG_In.Size")));
			this.panelPG_In.TabIndex = ((int)(resources.GetObject("panelPG_In.TabIndex")));
			this.panelPG_In.Text = resources.GetString("panelPG_In.Text");
			this.panelPG_In.Visible = ((bool)(resources.GetObject("panelPG_In.Visible")));
			// 
			// BendingPG_Ctrl
			// 
			this.BendingPG_Ctrl.AccessibleDescription = resources.GetString("BendingPG_Ctrl.AccessibleDescription");
			this.BendingPG_Ctrl.AccessibleName = resources.GetString("BendingPG_Ctrl.AccessibleName");
			this.BendingPG_Ctrl.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("BendingPG_Ctrl.Anchor")));
			this.BendingPG_Ctrl.AutoScroll = ((bool)(resources.GetObject("BendingPG_Ctrl.AutoScroll")));
			this.BendingPG_Ctrl.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("BendingPG_Ctrl.AutoScrollMargin")));
			this.BendingPG_Ctrl.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("BendingPG_Ctrl.AutoScrollMinSize")));
			this.BendingPG_Ctrl.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("BendingPG_Ctrl.BackgroundImage")));
			this.BendingPG_Ctrl.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("BendingPG_Ctrl.Dock")));
			this.BendingPG_Ctrl.Enabled = ((bool)(resources.GetObject("BendingPG_Ctrl.Enabled")));
			this.BendingPG_Ctrl.Font = ((System.Drawing.Font)(resources.GetObject("BendingPG_Ctrl.Font")));
			this.BendingPG_Ctrl.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("BendingPG_Ctrl.ImeMode")));
			this.BendingPG_Ctrl.Location = ((System.Drawing.Point)(resources.GetObject("BendingPG_Ctrl.Location")));
			this.BendingPG_Ctrl.Name = "BendingPG_Ctrl";
			this.BendingPG_Ctrl.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("BendingPG_Ctrl.RightToLeft")));
			this.BendingPG_Ctrl.Size = ((System.Drawing.Size)(resources.GetObject("BendingPG_Ctrl.Size")));
			this.BendingPG_Ctrl.TabIndex = ((int)(resources.GetObject("BendingPG_Ctrl.TabIndex")));
			this.BendingPG_Ctrl.Visible = ((bool)(resources.GetObject("BendingPG_Ctrl.Visible")));
			this.BendingPG_Ctrl.PGItemValueChange += new Dormebex.DordaVik.UserControls.BasePG_Ctrl.PropertyGridItemValueChange(this.BendingPG_Ctrl_PGItemValueChange);
			this.BendingPG_Ctrl.PGSelectedtemChange += new Dormebex.DordaVik.UserControls.BasePG_Ctrl.PropertyGridSelectedItemChange(this.BendingPG_Ctrl_PGSelectedtemChange);
			// 
			// lblGridName
			// 
			this.lblGridName.AccessibleDescription = resources.GetString("lblGridName.AccessibleDescription");
			this.lblGridName.AccessibleName = resources.GetString("lblGridName.AccessibleName");
			this.lblGridName.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblGridName.Anchor")));
			this.lblGridName.AutoScroll = ((bool)(resources.GetObject("lblGridName.AutoScroll")));
			this.lblGridName.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("lblGridName.AutoScrollMargin")));
			this.lblGridName.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("lblGridName.AutoScrollMinSize")));
			this.lblGridName.BackColor = System.Drawing.SystemColors.Control;
			this.lblGridName.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("lblGridName.BackgroundImage")));
			this.lblGridName.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblGridName.Dock")));
			this.lblGridName.DrawArrows = true;
			this.lblGridName.Enabled = ((bool)(resources.GetObject("lblGridName.Enabled")));
			this.lblGridName.Font = ((System.Drawing.Font)(resources.GetObject("lblGridName.Font")));
			this.lblGridName.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblGridName.ImeMode")));
			this.lblGridName.IsActiv = false;
			this.lblGridName.Location = ((System.Drawing.Point)(resources.GetObject("lblGridName.Location")));
			this.lblGridName.Name = "lblGridName";
			this.lblGridName.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblGridName.RightToLeft")));
			this.lblGridName.Size = ((System.Drawing.Size)(resources.GetObject("lblGridName.Size")));
			this.lblGridName.TabIndex = ((int)(resources.GetObject("lblGridName.TabIndex")));
			this.lblGridName.TitleBoxName = "ElsatraPG_Title_UC";
			this.lblGridName.Visible = ((bool)(resources.GetObject("lblGridName.Visible")));
			this.lblGridName.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lblGridName_MouseDown);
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
			// panelAktGrf
			// 
			this.panelAktGrf.AccessibleDescription = resources.GetString("panelAktGrf.AccessibleDescription");
			this.panelAktGrf.AccessibleName = resources.GetString("panelAktGrf.AccessibleName");
			this.panelAktGrf.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelAktGrf.Anchor")));
			this.panelAktGrf.AutoScroll = ((bool)(resources.GetObject("panelAktGrf.AutoScroll")));
			this.panelAktGrf.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelAktGrf.AutoScrollMargin")));
			this.panelAktGrf.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelAktGrf.AutoScrollMinSize")));
			this.panelAktGrf.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelAktGrf.BackgroundImage")));
			this.panelAktGrf.Controls.Add(this.btnCancel);
			this.panelAktGrf.Controls.Add(this.btnOK);
			this.panelAktGrf.Controls.Add(this.panelAktGrf_In);
			this.panelAktGrf.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelAktGrf.Dock")));
			this.panelAktGrf.Enabled = ((bool)(resources.GetObject("panelAktGrf.Enabled")));
			this.panelAktGrf.Font = ((System.Drawing.Font)(resources.GetObject("panelAktGrf.Font")));
			this.panelAktGrf.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelAktGrf.ImeMode")));
			this.panelAktGrf.Location = ((System.Drawing.Point)(resources.GetObject("panelAktGrf.Location")));
			this.panelAktGrf.Name = "panelAktGrf";
			this.panelAktGrf.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelAktGrf.RightToLeft")));
			this.panelAktGrf.Size = ((System.Drawing.Size)(resources.GetObject("panelAktGrf.Size")));
			this.panelAktGrf.TabIndex = ((int)(resources.GetObject("panelAktGrf.TabIndex")));
			this.panelAktGrf.Text = resources.GetString("panelAktGrf.Text");
			this.panelAktGrf.Visible = ((bool)(resources.GetObject("panelAktGrf.Visible")));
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
			// panelAktGrf_In
			// 
			this.panelAktGrf_In.AccessibleDescription = resources.GetString("panelAktGrf_In.AccessibleDescription");
			this.panelAktGrf_In.AccessibleName = resources.GetString("panelAktGrf_In.AccessibleName");
			this.panelAktGrf_In.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("panelAktGrf_In.Anchor")));
			this.panelAktGrf_In.AutoScroll = ((bool)(resources.GetObject("panelAktGrf_In.AutoScroll")));
			this.panelAktGrf_In.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("panelAktGrf_In.AutoScrollMargin")));
			this.panelAktGrf_In.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("panelAktGrf_In.AutoScrollMinSize")));
			this.panelAktGrf_In.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("panelAktGrf_In.BackgroundImage")));
			this.panelAktGrf_In.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panelAktGrf_In.Controls.Add(this.aktiveGrafik_UC1);
			this.panelAktGrf_In.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("panelAktGrf_In.Dock")));
			this.panelAktGrf_In.Enabled = ((bool)(resources.GetObject("panelAktGrf_In.Enabled")));
			this.panelAktGrf_In.Font = ((System.Drawing.Font)(resources.GetObject("panelAktGrf_In.Font")));
			this.panelAktGrf_In.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("panelAktGrf_In.ImeMode")));
			this.panelAktGrf_In.Location = ((System.Drawing.Point)(resources.GetObject("panelAktGrf_In.Location")));
			this.panelAktGrf_In.Name = "panelAktGrf_In";
			this.panelAktGrf_In.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("panelAktGrf_In.RightToLeft")));
			this.panelAktGrf_In.Size = ((System.Drawing.Size)(resources.GetObject("panelAktGrf_In.Size")));
			this.panelAktGrf_In.TabIndex = ((int)(resources.GetObject("panelAktGrf_In.TabIndex")));
			this.panelAktGrf_In.Text = resources.GetString("panelAktGrf_In.Text");
			this.panelAktGrf_In.Visible = ((bool)(resources.GetObject("panelAktGrf_In.Visible")));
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
			this.aktiveGrafik_UC1.WertFuerGroupObject += new Dormebex.Nem_AktiveGrafik.AktiveGrafik.AktiveGrafik_UC.WindowStateDelegateString(this.aktiveGrafik_UC1_WertFuerAktiveGO);
			// 
			// imageList1
			// 
			this.imageList1.ImageSize = ((System.Drawing.Size)(resources.GetObject("imageList1.ImageSize")));
			this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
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
			// BendingDefDlg
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScaleBaseSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.ClientSize = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
			this.Controls.Add(this.panelAktGrf);
			this.Controls.Add(this.splitter2);
			this.Controls.Add(this.panelPG);
			this.Controls.Add(this.splitter1);
			this.Controls.Add(this.panelListView);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.MaximumSize = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
			this.MinimumSize = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
			this.Name = "BendingDefDlg";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.ShowInTaskbar = false;
			this.StartPosition = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
			this.Text = resources.GetString("$this.Text");
			this.Closing += new System.ComponentModel.CancelEventHandler(this.BewDefDlg_Closing);
			this.Load += new System.EventHandler(this.BewDefDlg_Load);
			this.panelListView.ResumeLayout(false);
			this.panelListView_In.ResumeLayout(false);
			this.panelPG.ResumeLayout(false);
			this.panelPG_In.ResumeLayout(false);
			this.panelAktGrf.ResumeLayout(false);
			this.panelAktGrf_In.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Close raises Closing, so the layout is saved on OK as well as on Cancel.
		/// </summary>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}

		private void BewDefDlg_Load(object sender, System.EventArgs e)
		{
			// OpenSubKey returns null when the key does not exist yet, which selects the default
			// layout below.
			Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(m_regPath);

			if(key != null)
			{
				// Each read falls back to the current value, so a missing name keeps the designer
				// layout; the casts to int match the int values Closing writes.
				this.Left	= (int)key.GetValue("Left", this.Left);
				this.Top	= (int)key.GetValue("Top", this.Top);
				this.Height = (int)key.GetValue("Height", this.Height);
				this.Width	= (int)key.GetValue("Width", this.Width);

				panelListView.Height = (int)key.GetValue("DlgUpperSplitter", panelListView.Height);

				panelPG.Height = (int)key.GetValue("DlgLowerSplitter", panelPG.Height);

				if(BendingPG_Ctrl.PropGrid != null)
				{
					// Defaults to 1, so help stays visible unless 0 was saved.
					int visible = (int)key.GetValue("HelpVisible", 1);
					BendingPG_Ctrl.PropGrid.HelpVisible = (visible == 0) ? false : true;
				}
			}
			else
			{
				// Reads Owner, so the dialog needs an owner when no key exists; it covers the
				// owner's client area, and with a height of 800 the list gets 200 and the grid
				// 320.
				this.Location = new Point(Owner.Left, Owner.Bottom - Owner.ClientSize.Height);
				this.Size		= new Size(Owner.Size.Width, Owner.ClientSize.Height);
				if(panelListView != null) panelListView.Height = this.Height / 4;
				if(panelPG != null) panelPG.Height = (2 * this.Height) / 5;
			}

			#region init string table
			this.Text		= BendingHlpStringTable.BendingStrTable.GetString("IDS_BIEGEFORM");
			btnOK.Text		= BendingHlpStringTable.BendingStrTable.GetString("IDS_OK");
			btnCancel.Text	= BendingHlpStringTable.BendingStrTable.GetString("IDS_CANCEL");
			#endregion
			#region init active graphik
			string path;
			path = NemAll_FileAccess.GetETCPath();
			//letzes Verzeichnis abschneiden
			int i = path.LastIndexOf('\\');
			// Drops everything after the last backslash, e.g. "root\etc" becomes "root\"; a path
			// ending in a backslash is unchanged.
			if(i != -1)
			{
				path = path.Remove(i + 1, path.Length - i - 1);
			}

			// p is the configuration folder and path is the XML file inside it; both go to the
			// loader, and initialisation must follow the load.
			string p;
			p = path + @"Config.Net\IxsaVex";

			path += @"Config.Net\IxsaVex\GUI_Svg_Config.xml";
			
			aktiveGrafik_UC1.LoadKonfigurationFuerAktiveGrafik(path, p);
			aktiveGrafik_UC1.InitialisierenAktiveGrafik();
			#endregion

			// Draws the current type and sets m_AktGrf, which the grid selection handler compares.
			SetGrafik(pg_Bending_Data.Typ);

			BendingPG_Ctrl.PropGrid.Select();

			bendingTypeListCtrl.Selected_Item = (int)pg_Bending_Data.Typ;
		}

		private void BewDefDlg_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Writes the same value names that Load reads.
			Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(m_regPath);

			key.SetValue("Height" , this.Height);
			key.SetValue("Width"  , this.Width);
			key.SetValue("Left"	  , this.Left);
			key.SetValue("Top"	  , this.Top);

			key.SetValue("DlgUpperSplitter" , panelListView.Height);

			key.SetValue("DlgLowerSplitter" , panelPG.Height);

			if(BendingPG_Ctrl.PropGrid != null)
			{
				key.SetValue("HelpVisible" , BendingPG_Ctrl.PropGrid.HelpVisible ? 1 : 0);
			}
		}

		/// <summary>
		/// Each case draws the id at the case's position, records it in m_AktGrf and sets the title
		/// to the bending string plus the matching type string, e.g. Stirrup uses "BF_03" and
		/// IDS_BENDING_TYP_3. A type without a case leaves the drawing, m_AktGrf and the title
		/// unchanged.
		/// </summary>
		private void SetGrafik(NmBwBiegeformTyp typ)
		{
			switch(typ)
			{
				case NmBwBiegeformTyp.Line:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[0], "");
					m_AktGrf = m_AktGrfArray[0];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_0");
				}
					break;
				case NmBwBiegeformTyp.VerticalAngle:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[1], "");
					m_AktGrf = m_AktGrfArray[1];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_1");
				}
					break;
				case NmBwBiegeformTyp.SlopingAngle:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[2], "");
					m_AktGrf = m_AktGrfArray[2];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_2");
				}
					break;
				case NmBwBiegeformTyp.Stirrup:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[3], "");
					m_AktGrf = m_AktGrfArray[3];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_3");
				}
					break;
				case NmBwBiegeformTyp.Opened:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[4], "");
					m_AktGrf = m_AktGrfArray[4];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_4");
				}
					break;
				case NmBwBiegeformTyp.JShape:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[5], "");
					m_AktGrf = m_AktGrfArray[5];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_5");
				}
					break;
				case NmBwBiegeformTyp.UShape:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[6], "");
					m_AktGrf = m_AktGrfArray[6];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_6");
				}
					break;
				case NmBwBiegeformTyp.S_Bend:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[7], "");
					m_AktGrf = m_AktGrfArray[7];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_7");
				}
					break;
				case NmBwBiegeformTyp.Sine:
				{
					aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[8], "");
					m_AktGrf = m_AktGrfArray[8];
					lblGridName.TitleBoxName = BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING") + " - " + BendingHlpStringTable.BendingStrTable.GetString("IDS_BENDING_TYP_8");
				}
					break;
			}
		}

		private void BendingPG_Ctrl_PGItemValueChange(object sender, PropertyValueChangedEventArgs e)
		{
			// Acts only when the changed value's runtime type is the bending type enum, so other
			// property edits do not redraw.
			if(e.ChangedItem.Value.GetType() == typeof(NmBwBiegeformTyp))
			{
				SetGrafik((NmBwBiegeformTyp)e.ChangedItem.Value);
			}
		}

		/// <summary>
		/// An id containing "BH" switches to the index 9 drawing if it is not already shown; any
		/// other id restores the type drawing if index 9 is showing. "BH00" and "BF00" deactivate
		/// the graphic before the search, and an empty id only deactivates it.
		/// </summary>
		private void BendingPG_Ctrl_PGSelectedtemChange(object sender, string svg_id, string svgfile)
		{
			if (svg_id != String.Empty)
			{
				if(svg_id.IndexOf("BH") != -1)
				{
					if(m_AktGrf.CompareTo(m_AktGrfArray[9]) != 0)
					{
						aktiveGrafik_UC1.DrawPictureInGraphic(m_AktGrfArray[9], "");
						m_AktGrf = m_AktGrfArray[9];
					}
				}
				else 
				{
					if(m_AktGrf.CompareTo(m_AktGrfArray[9]) == 0)
					{
						SetGrafik(pg_Bending_Data.Typ);
					}
				}

				if(svg_id.CompareTo("BH00") == 0 || svg_id.CompareTo("BF00") == 0)
				{
					aktiveGrafik_UC1.DeaktivierenAktiveGrafik();
				}

				aktiveGrafik_UC1.GroupObjectSuchenUndAktivieren(svg_id);
			}
			else
			{
				aktiveGrafik_UC1.DeaktivierenAktiveGrafik();
			}
		}

		/// <summary>
		/// Remembers the requested item name, selects that grid item and returns the result of
		/// SelectPgItem to the graphic.
		/// </summary>
		private string aktiveGrafik_UC1_WertFuerAktiveGO(ref string wert)
		{
			m_AktItem = wert;
			return BendingPG_Ctrl.SelectPgItem(wert);
		}

		/// <summary>
		/// Writes the edited value into the item remembered by the value request, then clears the
		/// name.
		/// </summary>
		private void aktiveGrafik_UC1_GOEditBoxSchliesen(ref string wert)
		{
			BendingPG_Ctrl.SetPGItemValue(m_AktItem, wert);
			m_AktItem = string.Empty;
		}

		private void bendingTypeListCtrl_SelectedViewItemChange(object sender, int item_index)
		{
			// The list index is cast directly to the enum, so the list order must match the enum
			// values; Refresh makes the grid show the new Typ.
			pg_Bending_Data.Typ = (NmBwBiegeformTyp)item_index;
			BendingPG_Ctrl.PropGrid.Refresh();
			SetGrafik((NmBwBiegeformTyp) item_index);
		}

		private void lblGridName_MouseDown(object sender, MouseEventArgs e)
		{
			// Status 1 toggles the grid help, and Closing stores the new state.
			int status = lblGridName.title_Click(e);
			if(status == 1)
			{
				BendingPG_Ctrl.PropGrid.HelpVisible = !BendingPG_Ctrl.PropGrid.HelpVisible;
			}
		}

		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			// Escape closes with Cancel before any control sees it; returning true marks the key
			// as handled.
			if(keyData == Keys.Escape)
			{
				DialogResult = DialogResult.Cancel;
				Close();
				return true;
			}
			return base.ProcessCmdKey (ref msg, keyData);
		}
	}
}
