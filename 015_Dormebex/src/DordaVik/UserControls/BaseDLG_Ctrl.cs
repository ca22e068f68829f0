using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

using Dormebex.Delegates;
using Dormebex.Resource;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.StringTables;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.Nem_AktiveGrafik.AktiveGrafik;

namespace Dormebex.DordaVik.UserControls
{
	/// <summary>
	/// Side on which the tab buttons stand (and the tree, when it is to stand on the right).
	/// </summary>
	public enum ButtonSide
	{
		Left,
		Right
	}

	/// <summary>
	/// How the top-level entries of the data class are offered for selection.
	/// </summary>
	public enum DesignOfSelection
	{
		Tree,
		TabButtons,
		ListView,
		Dropdown
	}

	/// <summary>
	/// Tree_One_Level: the tree shows the top level only; Word: each entry with tab pages has
	/// its pages as sub-items (as in Word's options dialog).
	/// </summary>
	public enum DesignOfTree
	{
		Tree_One_Level,
		Word
	}

	/// <summary>
	/// Frame of every dialog and palette: selection of the data class's entries (tree, tab
	/// buttons, list or drop-down list), the property-grid tabs, the active graphic, favourites
	/// and OK/Cancel. Here the selection in the grid reaches the data class and the active
	/// graphic, and the graphic reaches the grid.
	/// </summary>
	public class BaseDLG_Ctrl : System.Windows.Forms.UserControl
	{
		#region Delegates and events
		public delegate void BaseDLG_OK_ButtonSelectedDelegate(AllDataBaseClass _adc);
		public delegate void BaseDLG_Cancel_ButtonSelectedDelegate();
		public delegate void BaseDLG_ADC_Class_ChangedDelegate(AllDataBaseClass adc);
		public delegate void BaseDLG_SelectedTreeItemChangedDelegate(object sender, int item_index);
		public delegate void BaseDLG_LayoutDelegate(object sender, AllDataBaseClass value);

		/// <summary>OK pressed: the data class with the user's values.</summary>
		public event BaseDLG_OK_ButtonSelectedDelegate BaseDLG_OK_ButtonSelected;
		/// <summary>Cancel pressed.</summary>
		public event BaseDLG_Cancel_ButtonSelectedDelegate BaseDLG_Cancel_ButtonSelected;
		/// <summary>The data class was replaced (favourite loaded).</summary>
		public event BaseDLG_ADC_Class_ChangedDelegate BaseDLG_ADC_Class_Changed;
		/// <summary>Another top-level entry was selected.</summary>
		public event BaseDLG_SelectedTreeItemChangedDelegate BaseDLG_SelectedTreeItemChanged;
		/// <summary>Before the data class changes: record the layout of the old one.</summary>
		public event BaseDLG_LayoutDelegate BaseDLG_RecordLayout;
		/// <summary>After the data class changed: restore the layout of the new one.</summary>
		public event BaseDLG_LayoutDelegate BaseDLG_RestoreLayout;
		/// <summary>A value in the grid was changed: update the object in CAD.</summary>
		public event UpdateNOIObject_DlgData_Delegate UpdateNOIObject_DlgData;
		/// <summary>A value changed in the grid: the host is asked to write all active values into the graphic (InitAllActiveValueInGraphic).</summary>
		public event UpdateAllActiveElementInGraphic_DlgData_Delegate UpdateAllActiveElementInGraphic_DlgData;
		/// <summary>Asks whether the function toolbar exists (the grid's context menu).</summary>
		public event EventHandler ExistFunctionToolbar;
		/// <summary>The function toolbar is to be shown or hidden.</summary>
		public event EventHandler ChangeVisibilityFunctionToolbar;

		private ServiceOfDesignMode m_ActualDesignMode;
		public event ServiceOfDesignMode ActualDesignMode
		{
			add { m_ActualDesignMode += value; }
			remove { m_ActualDesignMode -= value; }
		}
		#endregion

		#region Members
		private System.Windows.Forms.Panel panelGrid;
		private System.Windows.Forms.Panel panelSelection;
		private System.Windows.Forms.Splitter splitterSelection;
		private System.Windows.Forms.Panel panelGraphic;
		private System.Windows.Forms.Splitter splitterGraphic;
		private System.Windows.Forms.Panel panelButtons;
		private BasePGTab_Ctrl pgTab_Ctrl;
		private BaseTree_Ctrl baseTree_Ctrl;
		private PaletteTabButtons_Ctrl tabButtons_Ctrl;
		private System.Windows.Forms.ListView listSelection;
		private System.Windows.Forms.ComboBox comboSelection;
		private AktiveGrafik_UC activeGraphic;
		private Favorit_Ctrl favorit_Ctrl;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
		private System.ComponentModel.Container components = null;

		private AllDataBaseClass m_DataClass = null;
		private NemStringTable m_StrTable = null;
		private NemStringTable m_FrameStrTable = null;
		private ArrayList m_HookedObjects = new ArrayList();

		private bool m_OKButtonVisible = true;
		private bool m_CancelButtonVisible = true;
		private bool m_FavoritVisible = true;
		private bool m_GrafikVisible = true;
		private bool m_TreeVisible = true;
		private bool m_LabelVisible = false;
		private bool m_TBFunctionVisible = true;
		private bool m_HelpVisible = true;
		private ButtonSide m_TabButtons_Side = ButtonSide.Left;
		private DesignOfSelection m_DesignOfTopSelection = DesignOfSelection.Tree;
		private DesignOfTree m_DesignOfTreeItems = DesignOfTree.Tree_One_Level;
		private short m_TreeMinCountOfItems = 2;
		private int m_SelectedItem = 0;
		private int m_SelectedTab = 0;
		private int m_TreeWidth = 130;
		private int m_LastNormalItem = 0;
		private bool m_Filling = false;
		private string m_ActiveSvgID = String.Empty;
		// The entry's picture that RefreshPictureByActualTabItem drew last.
		private string m_EntrySvg = String.Empty;
		private System.Windows.Forms.ToolBar m_tbFunctions = null;

		/// <summary>Minimum height of the grid area that the graphic must leave.</summary>
		private const int MinimalPGHeight = 120;
		#endregion

		#region Constructor
		public BaseDLG_Ctrl()
		{
			InitializeComponent();

			// Texts of the frame
			m_FrameStrTable = new NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "IGPFavoritGloballDLL");
			btnOK.Text = m_FrameStrTable.GetString("IDS_OK");
			btnCancel.Text = m_FrameStrTable.GetString("IDS_ABBRECHEN");

			// Grid -> frame
			pgTab_Ctrl.SelectedTabChanged += new BasePGTab_Ctrl.SelectedTabChangedDelegate(PGTab_Panel_SelectedTabChanged);
			pgTab_Ctrl.LastTabSelected += new BasePGTab_Ctrl.LastTabSelectedDelegate(PGTab_Panel_LastTabSelected);
			pgTab_Ctrl.PGActGraphicVisibilityChange += new BasePGTab_Ctrl.PGActGraphicVisibilityChangeDelegate(PGTab_Panel_PGActGraphicVisibilityChange);
			pgTab_Ctrl.PGSelectedtemChange += new BasePG_Ctrl.PropertyGridSelectedItemChange(PGTab_Panel_PGSelectedtemChange);
			pgTab_Ctrl.PGUpdateTextInActiveGraphic += new BasePG_Ctrl.PropertyGridUpdateActiveText(PGTab_Panel_PGUpdateTextInActiveGraphic);
			pgTab_Ctrl.PGUpdateCheckBoxInActiveGraphic += new BasePG_Ctrl.PropertyGridUpdateCheckBox(PGTab_Panel_PGUpdateCheckBoxInActiveGraphic);
			pgTab_Ctrl.PGSelectedtemValueChange += new BasePG_Ctrl.PropertyGridItemValueChange(PGTab_Panel_PGSelectedtemValueChange);
			pgTab_Ctrl.BasePGTab_AGUpdateAllObjects += new BasePG_Ctrl.AGUpdateAllObjectsDelegate(PGTab_Panel_AGUpdateAllObjects);
			pgTab_Ctrl.BasePGTab_AGCountOfPicture += new BasePG_Ctrl.AGCountOfPictureDelegate(PGTab_Panel_AGCountOfPicture);
			pgTab_Ctrl.SelectedGIChanged += new BasePG_Ctrl.SelectedGridItemChanged(PGTab_Panel_SelectedGIChanged);
			pgTab_Ctrl.ActualDesignMode += new ServiceOfDesignMode(ReturnDesignMode);
			pgTab_Ctrl.ToQuickInput += new BasePG_Ctrl.AddToQuickInput(PGTab_Panel_ToQuickInput);
			pgTab_Ctrl.FromQuickInput += new BasePG_Ctrl.RemoveFromQuickInput(PGTab_Panel_FromQuickInput);
			pgTab_Ctrl.IsQuickInput += new BasePG_Ctrl.QueryQuickInput(PGTab_Panel_IsQuickInput);
			pgTab_Ctrl.NormalInput += new BasePG_Ctrl.SwitchToNormalInput(PGTab_Panel_NormalInput);
			pgTab_Ctrl.QuickInput += new BasePG_Ctrl.SwitchToQuickInput(PGTab_Panel_QuickInput);
			pgTab_Ctrl.ExistFunctionToolbar += new EventHandler(PGTab_Panel_ExistFunctionToolbar);
			pgTab_Ctrl.ChangeVisibilityFunctionToolbar += new EventHandler(PGTab_Panel_ChangeVisibilityFunctionToolbar);
			pgTab_Ctrl.PGHelpVisibilityChanged += new BasePGTab_Ctrl.PGHelpVisibilityChangedDelegate(PGTab_Panel_PGHelpVisibilityChanged);

			// Graphic -> grid
			activeGraphic.AktivierenGewSatzInPG += new AktiveGrafik_UC.WindowStateDelegate(ActiveGraphic_AktivierenGewSatzInPG);
			activeGraphic.WertFuerGroupObjectNeu += new AktiveGrafik_UC.WindowStateDelegateStringNeu(ActiveGraphic_WertFuerGroupObjectNeu);
			activeGraphic.GroupObjectEditBoxSchliesen += new AktiveGrafik_UC.WindowStateDelegate(ActiveGraphic_GroupObjectEditBoxSchliesen);
			activeGraphic.InfoIfExistGroupObject += new AktiveGrafik_UC.WindowStateDelegateExistGroupObject(ActiveGraphic_InfoIfExistGroupObject);
			activeGraphic.CheckBoxValueInPropertyGridChange += new AktiveGrafik_UC.WindowStateDelegateTwoStrings(ActiveGraphic_CheckBoxValueInPropertyGridChange);
			activeGraphic.IsAktiveGraphikAktiv += new AktiveGrafik_UC.WindowStateDelegatebool0(ActiveGraphic_IsAktiveGraphikAktiv);

			// Selection -> frame
			baseTree_Ctrl.SelectedItemChange += new BaseTree_Ctrl.SelectedItemChangeDelegate(Tree_SelectedItemChange);
			tabButtons_Ctrl.SelectedItemChange += new PaletteTabButtons_Ctrl.SelectedItemChangeDelegate(TabButtons_SelectedItemChange);
			listSelection.SelectedIndexChanged += new EventHandler(ListSelection_SelectedIndexChanged);
			comboSelection.SelectedIndexChanged += new EventHandler(ComboSelection_SelectedIndexChanged);

			favorit_Ctrl.FavoritFileLoad += new Favorit_Ctrl.FavoritFileLoadDelegate(Favorit_FavoritFileLoad);
			favorit_Ctrl.FavoritFileSave += new Favorit_Ctrl.FavoritFileSaveDelegate(Favorit_FavoritFileSave);
			favorit_Ctrl.ActualDesignMode += new ServiceOfDesignMode(ReturnDesignMode);

			UpdateLayout();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		#endregion

		#region Designer generated code
		private void InitializeComponent()
		{
			this.panelGrid = new System.Windows.Forms.Panel();
			this.pgTab_Ctrl = new BasePGTab_Ctrl();
			this.listSelection = new System.Windows.Forms.ListView();
			this.comboSelection = new System.Windows.Forms.ComboBox();
			this.panelSelection = new System.Windows.Forms.Panel();
			this.baseTree_Ctrl = new BaseTree_Ctrl();
			this.tabButtons_Ctrl = new PaletteTabButtons_Ctrl();
			this.splitterSelection = new System.Windows.Forms.Splitter();
			this.panelGraphic = new System.Windows.Forms.Panel();
			this.activeGraphic = new AktiveGrafik_UC();
			this.splitterGraphic = new System.Windows.Forms.Splitter();
			this.panelButtons = new System.Windows.Forms.Panel();
			this.favorit_Ctrl = new Favorit_Ctrl();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.panelGrid.SuspendLayout();
			this.panelSelection.SuspendLayout();
			this.panelGraphic.SuspendLayout();
			this.panelButtons.SuspendLayout();
			this.SuspendLayout();
			// 
			// panelGrid
			// 
			this.panelGrid.Controls.Add(this.pgTab_Ctrl);
			this.panelGrid.Controls.Add(this.listSelection);
			this.panelGrid.Controls.Add(this.comboSelection);
			this.panelGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panelGrid.Name = "panelGrid";
			// 
			// pgTab_Ctrl
			// 
			this.pgTab_Ctrl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.pgTab_Ctrl.Name = "pgTab_Ctrl";
			this.pgTab_Ctrl.TabIndex = 2;
			// 
			// listSelection
			// 
			this.listSelection.Dock = System.Windows.Forms.DockStyle.Top;
			this.listSelection.HideSelection = false;
			this.listSelection.MultiSelect = false;
			this.listSelection.Name = "listSelection";
			this.listSelection.Size = new System.Drawing.Size(200, 80);
			this.listSelection.TabIndex = 1;
			this.listSelection.View = System.Windows.Forms.View.List;
			this.listSelection.Visible = false;
			// 
			// comboSelection
			// 
			this.comboSelection.Dock = System.Windows.Forms.DockStyle.Top;
			this.comboSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboSelection.Name = "comboSelection";
			this.comboSelection.TabIndex = 0;
			this.comboSelection.Visible = false;
			// 
			// panelSelection
			// 
			this.panelSelection.Controls.Add(this.baseTree_Ctrl);
			this.panelSelection.Controls.Add(this.tabButtons_Ctrl);
			this.panelSelection.Dock = System.Windows.Forms.DockStyle.Left;
			this.panelSelection.Name = "panelSelection";
			this.panelSelection.Size = new System.Drawing.Size(m_TreeWidth, 300);
			// 
			// baseTree_Ctrl
			// 
			this.baseTree_Ctrl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.baseTree_Ctrl.Name = "baseTree_Ctrl";
			// 
			// tabButtons_Ctrl
			// 
			this.tabButtons_Ctrl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tabButtons_Ctrl.Name = "tabButtons_Ctrl";
			this.tabButtons_Ctrl.Visible = false;
			// 
			// splitterSelection
			// 
			this.splitterSelection.Dock = System.Windows.Forms.DockStyle.Left;
			this.splitterSelection.MinExtra = 100;
			this.splitterSelection.MinSize = 40;
			this.splitterSelection.Name = "splitterSelection";
			this.splitterSelection.Width = 4;
			// 
			// panelGraphic
			// 
			this.panelGraphic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panelGraphic.Controls.Add(this.activeGraphic);
			this.panelGraphic.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panelGraphic.Name = "panelGraphic";
			this.panelGraphic.Size = new System.Drawing.Size(400, 200);
			// 
			// activeGraphic
			// 
			this.activeGraphic.Dock = System.Windows.Forms.DockStyle.Fill;
			this.activeGraphic.Name = "activeGraphic";
			// 
			// splitterGraphic
			// 
			this.splitterGraphic.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.splitterGraphic.MinExtra = MinimalPGHeight;
			this.splitterGraphic.MinSize = 40;
			this.splitterGraphic.Name = "splitterGraphic";
			this.splitterGraphic.Height = 4;
			// 
			// panelButtons
			// 
			this.panelButtons.Controls.Add(this.favorit_Ctrl);
			this.panelButtons.Controls.Add(this.btnOK);
			this.panelButtons.Controls.Add(this.btnCancel);
			this.panelButtons.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panelButtons.Name = "panelButtons";
			this.panelButtons.Size = new System.Drawing.Size(400, 30);
			// 
			// favorit_Ctrl
			// 
			this.favorit_Ctrl.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right)));
			this.favorit_Ctrl.Location = new System.Drawing.Point(0, 3);
			this.favorit_Ctrl.Name = "favorit_Ctrl";
			this.favorit_Ctrl.Size = new System.Drawing.Size(238, 24);
			this.favorit_Ctrl.TabIndex = 0;
			// 
			// btnOK
			// 
			this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.btnOK.Location = new System.Drawing.Point(242, 3);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(75, 24);
			this.btnOK.TabIndex = 1;
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.Location = new System.Drawing.Point(322, 3);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(75, 24);
			this.btnCancel.TabIndex = 2;
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// BaseDLG_Ctrl
			// 
			// The panel added first is docked last and fills the rest.
			this.Controls.Add(this.panelGrid);
			this.Controls.Add(this.splitterSelection);
			this.Controls.Add(this.panelSelection);
			this.Controls.Add(this.splitterGraphic);
			this.Controls.Add(this.panelGraphic);
			this.Controls.Add(this.panelButtons);
			this.Name = "BaseDLG_Ctrl";
			this.Size = new System.Drawing.Size(400, 600);
			this.panelGrid.ResumeLayout(false);
			this.panelSelection.ResumeLayout(false);
			this.panelGraphic.ResumeLayout(false);
			this.panelButtons.ResumeLayout(false);
			this.ResumeLayout(false);
		}
		#endregion

		#region Properties
		/// <summary>The data class the frame shows (null: none).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public AllDataBaseClass DataClass
		{
			get { return m_DataClass; }
		}

		public bool OKButtonVisible
		{
			get { return m_OKButtonVisible; }
			set { m_OKButtonVisible = value; UpdateLayout(); }
		}

		public bool CancelButtonVisible
		{
			get { return m_CancelButtonVisible; }
			set { m_CancelButtonVisible = value; UpdateLayout(); }
		}

		public bool FavoritVisible
		{
			get { return m_FavoritVisible; }
			set { m_FavoritVisible = value; UpdateLayout(); }
		}

		public bool GrafikVisible
		{
			get { return m_GrafikVisible; }
			set
			{
				bool show = value && !m_GrafikVisible;
				m_GrafikVisible = value;
				UpdateLayout();
				// While the graphic was hidden it drew nothing.
				if (show)
					RefreshPictureByActualTabItem();
			}
		}

		public bool TreeVisible
		{
			get { return m_TreeVisible; }
			set { m_TreeVisible = value; UpdateLayout(); }
		}

		public bool LabelVisible
		{
			get { return m_LabelVisible; }
			set { m_LabelVisible = value; UpdateLayout(); }
		}

		/// <summary>Whether the palette's function toolbar stands above the grid.</summary>
		public bool TBFunctionVisible
		{
			get { return m_TBFunctionVisible; }
			set { m_TBFunctionVisible = value; }
		}

		public ButtonSide TabButtons_Side
		{
			get { return m_TabButtons_Side; }
			set
			{
				m_TabButtons_Side = value;
				tabButtons_Ctrl.Button_side = value;
				UpdateLayout();
			}
		}

		public DesignOfSelection DesignOfTopSelection
		{
			get { return m_DesignOfTopSelection; }
			set
			{
				m_DesignOfTopSelection = value;
				FillSelection();
				UpdateLayout();
			}
		}

		public DesignOfTree DesignOfTreeItems
		{
			get { return m_DesignOfTreeItems; }
			set
			{
				m_DesignOfTreeItems = value;
				FillSelection();
			}
		}

		/// <summary>The selection is shown from this many entries on.</summary>
		public short TreeMinCountOfItems
		{
			get { return m_TreeMinCountOfItems; }
			set { m_TreeMinCountOfItems = value; UpdateLayout(); }
		}

		/// <summary>Index of the selected top-level entry.</summary>
		public short SelectedItemTreeCtrl
		{
			get { return (short)m_SelectedItem; }
			set { SelectItem(value); }
		}

		/// <summary>As SelectedItemTreeCtrl; set before SetDataClass, it sets the first entry shown.</summary>
		public int ItemIndex
		{
			get { return m_SelectedItem; }
			set { SelectItem(value); }
		}

		/// <summary>Index of the selected tab page of the entry.</summary>
		public int SelectedTabItemIndex
		{
			get
			{
				if (pgTab_Ctrl.TabPagesCreated)
					return pgTab_Ctrl.SelectedTab();
				return m_SelectedTab;
			}
			set
			{
				m_SelectedTab = value;
				pgTab_Ctrl.SelectTab(value);
			}
		}

		[Browsable(false)]
		public BasePGTab_Ctrl PG_Tab_Control
		{
			get { return pgTab_Ctrl; }
		}

		[Browsable(false)]
		public BasePGTab_Ctrl PGTab_Panel
		{
			get { return pgTab_Ctrl; }
		}

		[Browsable(false)]
		public System.Windows.Forms.Button CancelButton
		{
			get { return btnCancel; }
		}

		[Browsable(false)]
		public AktiveGrafik_UC ActiveGraphicControl
		{
			get { return activeGraphic; }
		}

		[Browsable(false)]
		public System.Windows.Forms.Panel GraphicPanel
		{
			get { return panelGraphic; }
		}
		#endregion

		#region Data class
		/// <summary>
		/// Shows the data class; null empties the frame. The entries come from adc.dataobjects,
		/// which the caller filled with FillPrivateArray. The class handed in is edited itself:
		/// a caller that wants Cancel to discard the edits hands in a copy.
		/// </summary>
		public void SetDataClass(AllDataBaseClass adc, NemStringTable strTab)
		{
			if (m_DataClass != null && BaseDLG_RecordLayout != null)
				BaseDLG_RecordLayout(this, m_DataClass);

			UnhookDataObjects();
			m_DataClass = adc;
			m_StrTable = strTab;

			if (m_DataClass != null)
			{
				HookDataObjects();
				m_DataClass.QuickInput_Data.Load();
				favorit_Ctrl.file_extension = m_DataClass.FavoritFileExtension;
				if (m_FavoritVisible && favorit_Ctrl.Created)
					favorit_Ctrl.SetFilter(m_DataClass.FavoritFileExtension);
			}

			FillSelection();
			UpdateLayout();
			ShowItem(m_SelectedItem, m_SelectedTab);

			if (m_DataClass != null && BaseDLG_RestoreLayout != null)
				BaseDLG_RestoreLayout(this, m_DataClass);
		}

		/// <summary>
		/// Rebuilds the selection and the tabs (after properties were shown or hidden) and then
		/// selects the tab page tabindex.
		/// </summary>
		public void RefreshTreeAndTabPages(int tabindex)
		{
			if (m_DataClass == null)
				return;
			m_DataClass.FillPrivateArray();
			FillSelection();
			UpdateLayout();
			ShowItem(m_SelectedItem, tabindex);
		}

		private int CountOfItems()
		{
			if (m_DataClass == null)
				return 0;
			return m_DataClass.dataobjects.Count;
		}

		private DataBaseClass ItemAt(int index)
		{
			if (index < 0 || index >= CountOfItems())
				return null;
			return (DataBaseClass)m_DataClass.dataobjects[index];
		}

		/// <summary>Name of an entry from the string table (the frame's own, when the entry asks for it).</summary>
		private string ItemName(DataBaseClass dbc)
		{
			if (dbc.DataBaseClass_LocalStringTable)
				return HelpStringTbl.DordaVik_StrTable.GetString(dbc.DataBaseClass_NameID);
			if (m_StrTable != null)
				return m_StrTable.GetString(dbc.DataBaseClass_NameID);
			return dbc.DataBaseClass_NameID;
		}

		/// <summary>All settings objects of the data class, also those in tab pages and arrays.</summary>
		private ArrayList AllPGObjects()
		{
			ArrayList list = new ArrayList();
			for (int i = 0; i < CountOfItems(); i++)
				AddPGObjects(list, ItemAt(i));
			return list;
		}

		private void AddPGObjects(ArrayList list, DataBaseClass dbc)
		{
			if (dbc.DataBaseClass_Datobject is PropertyTabPagesBaseClass)
			{
				PropertyTabPagesBaseClass pages = (PropertyTabPagesBaseClass)dbc.DataBaseClass_Datobject;
				foreach (DataBaseClass page in pages.dataobjects)
					AddPGObjects(list, page);
			}
			else if (dbc.DataBaseClass_Datobject is PG_BaseClass)
			{
				AddPGObject(list, (PG_BaseClass)dbc.DataBaseClass_Datobject);
			}
			else if (dbc.DataBaseClass_Datobject is Array)
			{
				for (int i = 0; i < dbc.Get_ArrayObjectCount(); i++)
					AddPGObject(list, dbc.Get_ArrayObject(i));
			}
		}

		/// <summary>Also takes in the settings objects held in properties.</summary>
		private void AddPGObject(ArrayList list, PG_BaseClass pg)
		{
			if (pg == null || list.Contains(pg))
				return;
			list.Add(pg);
			foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(pg))
			{
				object value = pd.GetValue(pg);
				if (value is PG_BaseClass)
					AddPGObject(list, (PG_BaseClass)value);
			}
		}

		/// <summary>The settings objects talk to the active graphic through their events.</summary>
		private void HookDataObjects()
		{
			m_HookedObjects = AllPGObjects();
			foreach (PG_BaseClass pg in m_HookedObjects)
			{
				pg.GOInAktiveGrafikAktualisieren_All += new AktGrAktualisierenDelegate_All(activeGraphic.PropertyForGODefine_All);
				pg.GOInAktiveGrafikAktualisieren_Selected += new AktGrAktualisierenDelegate_Selected(activeGraphic.PropertyForGODefine_Selected);
				pg.UpdateActiveTextStringInAG += new UpdateTextStringInAG_Delegate(activeGraphic.UpdateTextInActiveGraphic);
				pg.UpdateCheckBoxInAG += new UpdateCheckBoxStatusInAG_Delegate(activeGraphic.UpdateCheckBoxStatusInActiveGraphic);
				pg.ActiveGraphic_SetDrawing += new ActiveGraphic_SetDrawing(DataObject_SetDrawing);
				pg.ShowMessage += new ShowMessage(DataObject_ShowMessage);
			}
		}

		private void UnhookDataObjects()
		{
			foreach (PG_BaseClass pg in m_HookedObjects)
			{
				pg.GOInAktiveGrafikAktualisieren_All -= new AktGrAktualisierenDelegate_All(activeGraphic.PropertyForGODefine_All);
				pg.GOInAktiveGrafikAktualisieren_Selected -= new AktGrAktualisierenDelegate_Selected(activeGraphic.PropertyForGODefine_Selected);
				pg.UpdateActiveTextStringInAG -= new UpdateTextStringInAG_Delegate(activeGraphic.UpdateTextInActiveGraphic);
				pg.UpdateCheckBoxInAG -= new UpdateCheckBoxStatusInAG_Delegate(activeGraphic.UpdateCheckBoxStatusInActiveGraphic);
				pg.ActiveGraphic_SetDrawing -= new ActiveGraphic_SetDrawing(DataObject_SetDrawing);
				pg.ShowMessage -= new ShowMessage(DataObject_ShowMessage);
			}
			m_HookedObjects = new ArrayList();
		}

		private bool DataObject_SetDrawing(string DrawingId, string ElementId)
		{
			if (!activeGraphic.ZeichnungenFuerAktiveGrafikDefiniert())
				return false;
			DrawSvg(DrawingId);
			ActivateElement(ElementId);
			return true;
		}

		private DialogResult DataObject_ShowMessage(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton)
		{
			return MessageBox.Show(this, text, caption, buttons, icon, defaultButton);
		}
		#endregion

		#region Selection
		/// <summary>Fills the selection control of the chosen design with the entries.</summary>
		private void FillSelection()
		{
			m_Filling = true;
			baseTree_Ctrl._BeginUpdate();
			baseTree_Ctrl.ClearTreeView();
			tabButtons_Ctrl.ClearAllTabButtons();
			listSelection.Items.Clear();
			comboSelection.Items.Clear();
			for (int i = 0; i < CountOfItems(); i++)
			{
				DataBaseClass dbc = ItemAt(i);
				string name = ItemName(dbc);
				TreeNode node = baseTree_Ctrl.AddItem(name);
				if (m_DesignOfTreeItems == DesignOfTree.Word && dbc.DataBaseClass_Datobject is PropertyTabPagesBaseClass)
				{
					foreach (DataBaseClass page in ((PropertyTabPagesBaseClass)dbc.DataBaseClass_Datobject).dataobjects)
						baseTree_Ctrl.AddItem(node, ItemName(page));
				}
				tabButtons_Ctrl.AddItem(name);
				listSelection.Items.Add(name);
				comboSelection.Items.Add(name);
			}
			baseTree_Ctrl._EndUpdate();
			tabButtons_Ctrl.Resize_TabButtons_Ctrl();
			m_Filling = false;
		}

		/// <summary>Marks the entry in the selection controls without acting on their events.</summary>
		private void MarkSelection(int index, int tab)
		{
			m_Filling = true;
			if (m_DesignOfTreeItems == DesignOfTree.Word && ItemAt(index) != null && ItemAt(index).DataBaseClass_Datobject is PropertyTabPagesBaseClass)
				baseTree_Ctrl.SelectNode(index, tab);
			else
				baseTree_Ctrl.SelectNode(-1, index);
			tabButtons_Ctrl.SelectItem(index);
			if (index < listSelection.Items.Count)
				listSelection.Items[index].Selected = true;
			if (index < comboSelection.Items.Count)
				comboSelection.SelectedIndex = index;
			m_Filling = false;
		}

		private void SelectItem(int index)
		{
			// The tab index set while the item had no pages takes effect on the item's pages.
			if (m_DataClass != null && !m_Filling)
				ShowItem(index, m_SelectedTab);
			else
				m_SelectedItem = index;
		}

		/// <summary>
		/// Shows the entry index: tabs for tab pages, otherwise one grid for the object (or for all
		/// objects of an array together).
		/// </summary>
		private void ShowItem(int index, int tab)
		{
			if (index < 0 || index >= CountOfItems())
				index = 0;
			bool changed = index != m_SelectedItem;
			m_SelectedItem = index;
			m_SelectedTab = tab;
			// Before the pages are built: what the handler sets in the entry's data (042's element
			// dialog, its built-in parts' type) is shown by them (Mono's grid builds its rows on binding).
			if (changed && BaseDLG_SelectedTreeItemChanged != null)
				BaseDLG_SelectedTreeItemChanged(this, index);

			pgTab_Ctrl.Update_Begin();
			pgTab_Ctrl.ClearAllTabs();
			DataBaseClass dbc = ItemAt(index);
			if (dbc != null)
			{
				if (!(dbc.DataBaseClass_Datobject is PG_QuickInput_Data))
					m_LastNormalItem = index;
				if (dbc.DataBaseClass_Datobject is PropertyTabPagesBaseClass)
				{
					foreach (DataBaseClass page in ((PropertyTabPagesBaseClass)dbc.DataBaseClass_Datobject).dataobjects)
						pgTab_Ctrl.AddPGTabs(page.DataBaseClass_Datobject, ItemName(page), true);
				}
				else if (dbc.DataBaseClass_Datobject != null)
				{
					pgTab_Ctrl.AddPGTabs(dbc.DataBaseClass_Datobject, ItemName(dbc), false);
				}
				pgTab_Ctrl.SetTheName(ItemName(dbc));
			}
			pgTab_Ctrl.Update_End();
			// The new pages show the help pane as it was left ("Beschreibung", or kept from the last start).
			pgTab_Ctrl.SetHelpVisibility(m_HelpVisible);
			// The new pages tell of their first tab (m_SelectedTab 0): the tab asked for is selected.
			pgTab_Ctrl.SelectTab(tab);
			// Update_End resumes without a layout; Mono would leave the new grid at its first size.
			if (pgTab_Ctrl.SelectedPGCtrl() != null)
				pgTab_Ctrl.SelectedPGCtrl().Parent.PerformLayout();
			pgTab_Ctrl.tab_PGControl_SizeChanged(null, EventArgs.Empty);
			if (m_tbFunctions != null)
				pgTab_Ctrl.AddToolbarInPGTab(m_tbFunctions, m_TBFunctionVisible);

			MarkSelection(index, m_SelectedTab);
			RefreshPictureByActualTabItem();
			// The palette refreshes its grid after setting a type in code (011's Set<element>AllPGData): it is drawn too.
			for (int i = 0; i < (pgTab_Ctrl.TabPagesCreated ? pgTab_Ctrl.Tab_Control().TabPages.Count : 1); i++)
				if (pgTab_Ctrl.Get_pgNummer_PGCtrl(i) != null)
					pgTab_Ctrl.Get_pgNummer_PGCtrl(i).PropGrid.NemPG_Refresh += DrawSwitchedPicture;
		}

		private void Tree_SelectedItemChange(object sender, int parent_item, int item_index)
		{
			if (m_Filling)
				return;
			if (m_DesignOfTreeItems == DesignOfTree.Word)
			{
				if (parent_item == m_SelectedItem)
					SelectedTabItemIndex = item_index;
				else
					ShowItem(parent_item, item_index);
			}
			else if (parent_item != m_SelectedItem)
			{
				ShowItem(parent_item, 0);
			}
		}

		private void TabButtons_SelectedItemChange(object sender, int item_index)
		{
			if (!m_Filling && item_index != m_SelectedItem)
				ShowItem(item_index, 0);
		}

		private void ListSelection_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (!m_Filling && listSelection.SelectedIndices.Count > 0 && listSelection.SelectedIndices[0] != m_SelectedItem)
				ShowItem(listSelection.SelectedIndices[0], 0);
		}

		private void ComboSelection_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (!m_Filling && comboSelection.SelectedIndex >= 0 && comboSelection.SelectedIndex != m_SelectedItem)
				ShowItem(comboSelection.SelectedIndex, 0);
		}
		#endregion

		#region Layout
		/// <summary>Shows the parts of the frame by the *Visible switches and the selection design.</summary>
		private void UpdateLayout()
		{
			bool selection = m_TreeVisible && CountOfItems() >= m_TreeMinCountOfItems && CountOfItems() > 0;
			bool side = selection && (m_DesignOfTopSelection == DesignOfSelection.Tree || m_DesignOfTopSelection == DesignOfSelection.TabButtons);

			DockStyle dock = (m_TabButtons_Side == ButtonSide.Right) ? DockStyle.Right : DockStyle.Left;
			panelSelection.Dock = dock;
			splitterSelection.Dock = dock;
			baseTree_Ctrl.Visible = m_DesignOfTopSelection == DesignOfSelection.Tree;
			tabButtons_Ctrl.Visible = m_DesignOfTopSelection == DesignOfSelection.TabButtons;
			if (m_DesignOfTopSelection == DesignOfSelection.TabButtons)
				panelSelection.Width = 25;
			else if (panelSelection.Width == 25)
				panelSelection.Width = m_TreeWidth;
			panelSelection.Visible = side;
			splitterSelection.Visible = side && m_DesignOfTopSelection == DesignOfSelection.Tree;
			listSelection.Visible = selection && m_DesignOfTopSelection == DesignOfSelection.ListView;
			comboSelection.Visible = selection && m_DesignOfTopSelection == DesignOfSelection.Dropdown;

			panelGraphic.Visible = m_GrafikVisible;
			splitterGraphic.Visible = m_GrafikVisible;

			pgTab_Ctrl.TitleLabel.Visible = m_LabelVisible;

			favorit_Ctrl.Visible = m_FavoritVisible;
			btnOK.Visible = m_OKButtonVisible;
			btnCancel.Visible = m_CancelButtonVisible;
			// OK and Cancel move to the right when one of them is missing.
			btnOK.Left = m_CancelButtonVisible ? btnCancel.Left - btnOK.Width - 5 : btnCancel.Left;
			favorit_Ctrl.Width = (m_OKButtonVisible ? btnOK.Left : (m_CancelButtonVisible ? btnCancel.Left : panelButtons.Width)) - 4;
			panelButtons.Visible = m_FavoritVisible || m_OKButtonVisible || m_CancelButtonVisible;
		}

		/// <summary>The graphic leaves the grid at least MinimalPGHeight.</summary>
		public void SetMinimalHeightForPGPanel()
		{
			int rest = Height - (panelButtons.Visible ? panelButtons.Height : 0) - splitterGraphic.Height - MinimalPGHeight;
			if (panelGraphic.Height > rest && rest > splitterGraphic.MinSize)
				panelGraphic.Height = rest;
		}

		/// <summary>Puts the palette's function toolbar above the grid of the current tab page.</summary>
		public void AddToolbarInAllPGTabs(System.Windows.Forms.ToolBar tbFunctions, bool visible)
		{
			m_tbFunctions = tbFunctions;
			m_TBFunctionVisible = visible;
			pgTab_Ctrl.AddToolbarInPGTab(tbFunctions, visible);
		}
		#endregion

		#region Registry
		/// <summary>Restores widths, selection and visibilities from the key (null: nothing).</summary>
		public void Loading(RegistryKey key)
		{
			if (key == null)
				return;
			restoreMode(key);
		}

		/// <summary>Writes widths, selection, visibilities and the favourites list.</summary>
		public void Closing(RegistryKey key)
		{
			recordMode(key);
			if (m_FavoritVisible && favorit_Ctrl.file_extension != String.Empty)
				favorit_Ctrl.CloseFavoritCtrl();
		}

		public void recordMode(RegistryKey key)
		{
			recordSegments(key);
			recordPosition(key);
			key.SetValue("BaseDLG_GrafikVisible", m_GrafikVisible ? 1 : 0);
			key.SetValue("BaseDLG_HelpVisible", m_HelpVisible ? 1 : 0);
		}

		public void restoreMode(RegistryKey key)
		{
			restoreSegments(key);
			restorePosition(key);
			// Only a graphic that the dialog shows can have been hidden by the user.
			if (m_GrafikVisible)
				GrafikVisible = (int)key.GetValue("BaseDLG_GrafikVisible", 1) != 0;
			m_HelpVisible = (int)key.GetValue("BaseDLG_HelpVisible", 1) != 0;
			pgTab_Ctrl.SetHelpVisibility(m_HelpVisible);
		}

		public void recordSegments(RegistryKey key)
		{
			if (m_DesignOfTopSelection == DesignOfSelection.Tree && panelSelection.Width > 25)
				m_TreeWidth = panelSelection.Width;
			key.SetValue("BaseDLG_TreeWidth", m_TreeWidth);
			key.SetValue("BaseDLG_GraphicHeight", panelGraphic.Height);
		}

		public void restoreSegments(RegistryKey key)
		{
			m_TreeWidth = (int)key.GetValue("BaseDLG_TreeWidth", m_TreeWidth);
			if (m_DesignOfTopSelection != DesignOfSelection.TabButtons)
				panelSelection.Width = m_TreeWidth;
			panelGraphic.Height = (int)key.GetValue("BaseDLG_GraphicHeight", panelGraphic.Height);
		}

		public void recordPosition(RegistryKey key)
		{
			key.SetValue("BaseDLG_SelectedItem", m_SelectedItem);
			key.SetValue("BaseDLG_SelectedTab", SelectedTabItemIndex);
		}

		public void restorePosition(RegistryKey key)
		{
			int item = (int)key.GetValue("BaseDLG_SelectedItem", m_SelectedItem);
			int tab = (int)key.GetValue("BaseDLG_SelectedTab", m_SelectedTab);
			if (m_DataClass != null)
			{
				ShowItem(item, tab);
			}
			else
			{
				m_SelectedItem = item;
				m_SelectedTab = tab;
			}
		}
		#endregion

		#region Active graphic
		/// <summary>Loads the active graphic's configuration and labels it from the string table.</summary>
		public void GrafikInitialisation(string configurationXMLFile, string configurationPath, NemStringTable strTab)
		{
			GrafikInitialisation(configurationXMLFile, configurationPath, strTab, null);
		}

		/// <summary>As above; svgList (alias names) limits the drawings loaded.</summary>
		public void GrafikInitialisation(string configurationXMLFile, string configurationPath, NemStringTable strTab, ArrayList svgList)
		{
			activeGraphic.LoadKonfigurationFuerAktiveGrafik(configurationXMLFile, configurationPath, svgList);
			if (strTab != null)
				activeGraphic.InitialisierenAktiveGrafik(strTab);
			else
				activeGraphic.InitialisierenAktiveGrafik();
		}

		/// <summary>Each settings object sets up its graphic; then the current picture is drawn.</summary>
		public void InitPictureInActiveGraphic_All()
		{
			foreach (PG_BaseClass pg in AllPGObjects())
				pg.InitPictureInActiveGraphic();
			RefreshPictureByActualTabItem();
		}

		/// <summary>Writes the values of all properties with an active text or check box into the graphic, and redraws it.</summary>
		public void InitAllActiveValueInGraphic()
		{
			foreach (PG_BaseClass pg in AllPGObjects())
			{
				foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(pg))
				{
					DynamicPropertyDescriptor dpd = pd as DynamicPropertyDescriptor;
					if (dpd == null)
						continue;
					object value = dpd.GetValue(pg);
					if (!String.IsNullOrEmpty(dpd.TextActiv_svgID) && !dpd.TextActiv_ManualControl)
					{
						string text = (value == null) ? String.Empty : dpd.Converter.ConvertToString(new RowContext(pg, dpd), value);
						activeGraphic.UpdateTextInActiveGraphic(dpd.TextActiv_svgID, dpd.TextActiv_TextID, text, dpd.SvgID);
					}
					if (!String.IsNullOrEmpty(dpd.CheckBox_svgID))
					{
						int check = -1;
						if (value is bool)
							check = (bool)value ? 1 : 0;
						activeGraphic.UpdateCheckBoxStatusInActiveGraphic(dpd.CheckBox_svgID, dpd.CheckBox_boxID, check, -1, dpd.SvgID);
					}
				}
			}
			activeGraphic.AgView.DeselectAll(true);
			activeGraphic.AgView.Refresh();
		}

		/// <summary>Draws the picture of the current tab page, otherwise that of the entry.</summary>
		public void RefreshPictureByActualTabItem()
		{
			if (!activeGraphic.ZeichnungenFuerAktiveGrafikDefiniert())
				return;
			string svg = EntrySvgFile();
			m_EntrySvg = svg;
			if (String.IsNullOrEmpty(svg))
			{
				// Without a picture of its own the current one stays; at the start, that of the configuration.
				if (activeGraphic.AktiveName != String.Empty)
					return;
				svg = activeGraphic.InitName;
			}
			DrawSvg(svg);
		}

		/// <summary>The picture that the data class keeps for the current tab page, otherwise for the entry.</summary>
		private string EntrySvgFile()
		{
			string svg = String.Empty;
			DataBaseClass dbc = ItemAt(m_SelectedItem);
			if (dbc != null)
			{
				svg = dbc.DataBaseClass_SvgFile;
				PropertyTabPagesBaseClass pages = dbc.DataBaseClass_Datobject as PropertyTabPagesBaseClass;
				int tab = SelectedTabItemIndex;
				if (pages != null && tab >= 0 && tab < pages.dataobjects.Count)
				{
					string pagesvg = ((DataBaseClass)pages.dataobjects[tab]).DataBaseClass_SvgFile;
					if (!String.IsNullOrEmpty(pagesvg))
						svg = pagesvg;
				}
			}
			return svg;
		}

		private void DrawSvg(string svg)
		{
			if (String.IsNullOrEmpty(svg))
				return;
			string alias = activeGraphic.FindAliasNameForKnownSVGID(svg);
			activeGraphic.DrawPictureInGraphic(alias != String.Empty ? alias : svg, String.Empty);
		}

		private void ActivateElement(string svgid)
		{
			if (String.IsNullOrEmpty(svgid))
				activeGraphic.DeaktivierenAktiveGrafik();
			else
				activeGraphic.GroupObjectSuchenUndAktivieren(svgid);
		}

		/// <summary>The graphic asks whether it may draw: only while it is visible.</summary>
		private bool ActiveGraphic_IsAktiveGraphikAktiv()
		{
			return m_GrafikVisible;
		}

		/// <summary>Click on an element of the graphic: select the property in the grid.</summary>
		private void ActiveGraphic_AktivierenGewSatzInPG(ref string wert)
		{
			m_ActiveSvgID = wert;
			if (pgTab_Ctrl.SelectedPGCtrl() != null && pgTab_Ctrl.FindPgItem(wert, false))
				pgTab_Ctrl.SelectPgItem(wert);
		}

		/// <summary>Value of the element's property, for the graphic to offer it for editing.</summary>
		private object ActiveGraphic_WertFuerGroupObjectNeu(ref string wert, ref bool editaktiv, ref string[] pd_string)
		{
			m_ActiveSvgID = wert;
			BasePG_Ctrl pg = pgTab_Ctrl.SelectedPGCtrl();
			if (pg == null || !pg.FindPgItem(wert))
			{
				editaktiv = false;
				return null;
			}
			string text = pg.SelectPgItem(wert);
			GridItem gi = pg.PropGrid.SelectedGridItem;
			DynamicPropertyDescriptor dpd = (gi == null) ? null : pg.PropGrid.GetDynamicPropertyDescriptor(gi);
			if (dpd == null || gi.PropertyDescriptor.IsReadOnly)
			{
				editaktiv = false;
				return null;
			}
			editaktiv = dpd.SvgEditable;
			if (gi.Value is bool)
				return gi.Value;
			TypeConverter tc = gi.PropertyDescriptor.Converter;
			if (tc != null && tc.GetStandardValuesSupported((ITypeDescriptorContext)gi) && tc.GetStandardValuesExclusive((ITypeDescriptorContext)gi))
			{
				ArrayList names = new ArrayList();
				foreach (object v in tc.GetStandardValues((ITypeDescriptorContext)gi))
					names.Add(tc.ConvertToString((ITypeDescriptorContext)gi, v));
				pd_string = (string[])names.ToArray(typeof(string));
			}
			return text;
		}

		/// <summary>Input in the graphic finished: the value goes into the property.</summary>
		private void ActiveGraphic_GroupObjectEditBoxSchliesen(ref string wert)
		{
			if (m_ActiveSvgID != String.Empty && pgTab_Ctrl.SelectedPGCtrl() != null)
				pgTab_Ctrl.SetPGItemValue(m_ActiveSvgID, wert);
		}

		private bool ActiveGraphic_InfoIfExistGroupObject(string wert)
		{
			if (pgTab_Ctrl.SelectedPGCtrl() == null)
				return false;
			return pgTab_Ctrl.FindPgItem(wert, false);
		}

		private void ActiveGraphic_CheckBoxValueInPropertyGridChange(ref string chboxID, ref string strvalue)
		{
			if (pgTab_Ctrl.SelectedPGCtrl() != null)
				pgTab_Ctrl.SetCheckBoxPGItemValue(chboxID, strvalue);
		}
		#endregion

		#region Events of the grid
		private void PGTab_Panel_SelectedTabChanged(int tab_index)
		{
			m_SelectedTab = tab_index;
			if (m_tbFunctions != null)
				pgTab_Ctrl.AddToolbarInPGTab(m_tbFunctions, m_TBFunctionVisible);
			if (m_DesignOfTreeItems == DesignOfTree.Word)
				MarkSelection(m_SelectedItem, tab_index);
			RefreshPictureByActualTabItem();
		}

		/// <summary>Past the last tab page: on to the next entry.</summary>
		private bool PGTab_Panel_LastTabSelected()
		{
			if (CountOfItems() < 2)
				return false;
			ShowItem((m_SelectedItem + 1) % CountOfItems(), 0);
			return true;
		}

		private bool PGTab_Panel_PGActGraphicVisibilityChange(bool statuschange)
		{
			if (statuschange)
				GrafikVisible = !m_GrafikVisible;
			return m_GrafikVisible;
		}

		/// <summary>Property selected in the grid of the page shown: draw its picture and activate its element (a hidden page's grid draws nothing).</summary>
		private void PGTab_Panel_PGSelectedtemChange(object sender, string svg_id, string activesvgfile)
		{
			if (!activeGraphic.ZeichnungenFuerAktiveGrafikDefiniert() || sender != pgTab_Ctrl.SelectedPGCtrl())
				return;
			if (!String.IsNullOrEmpty(activesvgfile) && activesvgfile != activeGraphic.AktiveName)
				DrawSvg(activesvgfile);
			ActivateElement(svg_id);
		}

		private void PGTab_Panel_PGUpdateTextInActiveGraphic(object sender, string ta_svgID, string ta_TextID, string text, string svgID)
		{
			activeGraphic.UpdateTextInActiveGraphic(ta_svgID, ta_TextID, text, svgID);
		}

		private void PGTab_Panel_PGUpdateCheckBoxInActiveGraphic(string cbsvgID, string chbID, int value, int rovalue, string svgID)
		{
			activeGraphic.UpdateCheckBoxStatusInActiveGraphic(cbsvgID, chbID, value, rovalue, svgID);
		}

		private void PGTab_Panel_PGSelectedtemValueChange(object sender, PropertyValueChangedEventArgs e)
		{
			if (UpdateNOIObject_DlgData != null)
				UpdateNOIObject_DlgData(this, EventArgs.Empty);
		}

		/// <summary>A type set in the grid or in code switches the entry's picture (the data class's ChangeSvgFile): it is drawn.</summary>
		private void DrawSwitchedPicture()
		{
			if (EntrySvgFile() != m_EntrySvg)
				RefreshPictureByActualTabItem();
		}

		/// <summary>A value changed in the grid: the host writes all active values into the graphic, without a host the frame does.</summary>
		private void PGTab_Panel_AGUpdateAllObjects()
		{
			DrawSwitchedPicture();
			if (UpdateAllActiveElementInGraphic_DlgData != null)
				UpdateAllActiveElementInGraphic_DlgData(this, EventArgs.Empty);
			else
				InitAllActiveValueInGraphic();
		}

		private int PGTab_Panel_AGCountOfPicture()
		{
			return activeGraphic.GrafikArrayCount();
		}

		/// <summary>The selection in the grid of the page shown reaches the data class: PG_BaseClass.SelectedItemChanged.</summary>
		private void PGTab_Panel_SelectedGIChanged(object sender, SelectedGridItemChangedEventArgs e)
		{
			System.Windows.Forms.PropertyGrid grid = sender as System.Windows.Forms.PropertyGrid;
			if (grid == null || grid.SelectedObjects == null || grid.Parent != pgTab_Ctrl.SelectedPGCtrl())
				return;
			foreach (object obj in grid.SelectedObjects)
			{
				if (obj is PG_BaseClass)
					((PG_BaseClass)obj).SelectedItemChanged(sender, e);
			}
		}

		private void PGTab_Panel_ExistFunctionToolbar(object sender, EventArgs e)
		{
			if (ExistFunctionToolbar != null)
				ExistFunctionToolbar(sender, e);
		}

		private void PGTab_Panel_ChangeVisibilityFunctionToolbar(object sender, EventArgs e)
		{
			if (ChangeVisibilityFunctionToolbar != null)
				ChangeVisibilityFunctionToolbar(sender, e);
		}

		private void PGTab_Panel_PGHelpVisibilityChanged(bool visible)
		{
			m_HelpVisible = visible;
		}

		private bool ReturnDesignMode()
		{
			if (m_ActualDesignMode != null)
				return m_ActualDesignMode();
			return DesignMode;
		}
		#endregion

		#region Quick input
		private int QuickInputItem()
		{
			for (int i = 0; i < CountOfItems(); i++)
			{
				if (ItemAt(i).DataBaseClass_Datobject is PG_QuickInput_Data)
					return i;
			}
			return -1;
		}

		/// <summary>-1: no quick input, 0: normal input, 1: in the quick input.</summary>
		private int PGTab_Panel_IsQuickInput(object sender)
		{
			if (m_DataClass == null || QuickInputItem() < 0)
				return -1;
			return (m_SelectedItem == QuickInputItem()) ? 1 : 0;
		}

		/// <summary>
		/// Records the property as "entry|tab page||class|property" (tab page " " without tabs), as
		/// PG_QuickInput_Data finds it again.
		/// </summary>
		private void PGTab_Panel_ToQuickInput(object sender, GridItem item)
		{
			DataBaseClass dbc = ItemAt(m_SelectedItem);
			if (dbc == null || item.PropertyDescriptor == null)
				return;
			string page = " ";
			PropertyTabPagesBaseClass pages = dbc.DataBaseClass_Datobject as PropertyTabPagesBaseClass;
			if (pages != null && SelectedTabItemIndex >= 0 && SelectedTabItemIndex < pages.dataobjects.Count)
				page = ((DataBaseClass)pages.dataobjects[SelectedTabItemIndex]).DataBaseClass_NameID;
			PropertyDescriptor pd = item.PropertyDescriptor;
			m_DataClass.QuickInput_Data.AddString(dbc.DataBaseClass_NameID + "|" + page + "||" + pd.ComponentType.Name + "|" + pd.Name);
			m_DataClass.QuickInput_Data.Save();
		}

		private void PGTab_Panel_FromQuickInput(object sender, int row)
		{
			GridItem gi = sender as GridItem;
			string del = String.Empty;
			if (gi != null && gi.PropertyDescriptor != null)
				del = "||" + gi.PropertyDescriptor.ComponentType.Name + "|" + gi.PropertyDescriptor.Name;
			m_DataClass.QuickInput_Data.RemoveString(row, del);
			m_DataClass.QuickInput_Data.Save();
			ShowItem(m_SelectedItem, 0);
		}

		private void PGTab_Panel_QuickInput(object sender)
		{
			int qi = QuickInputItem();
			if (qi >= 0)
				ShowItem(qi, 0);
		}

		private void PGTab_Panel_NormalInput(object sender)
		{
			ShowItem(m_LastNormalItem, 0);
		}
		#endregion

		#region OK, Cancel, favourites
		private void btnOK_Click(object sender, EventArgs e)
		{
			if (BaseDLG_OK_ButtonSelected != null)
				BaseDLG_OK_ButtonSelected(m_DataClass);
		}

		private void btnCancel_Click(object sender, EventArgs e)
		{
			if (BaseDLG_Cancel_ButtonSelected != null)
				BaseDLG_Cancel_ButtonSelected();
		}

		/// <summary>Favourite loaded: the class read replaces the data class.</summary>
		private void Favorit_FavoritFileLoad(string filename)
		{
			if (m_DataClass == null)
				return;
			AllDataBaseClass adc = m_DataClass.GetSerializedClass();
			if (!Favorit_ReadWrite.FavoritFileRead(ref adc, filename))
				return;
			adc.InitDataClassDelegats();
			SetDataClass(adc, m_StrTable);
			InitPictureInActiveGraphic_All();
			InitAllActiveValueInGraphic();
			if (BaseDLG_ADC_Class_Changed != null)
				BaseDLG_ADC_Class_Changed(adc);
		}

		private void Favorit_FavoritFileSave(string filename)
		{
			if (m_DataClass != null)
				Favorit_ReadWrite.FavoritFileWrite(m_DataClass, filename);
		}
		#endregion
	}
}
