/*
 * A user control that shows a category tree above an icon list, both filled from INI files in a
 * configuration folder, and keeps its layout and selection in the current user's registry.
 * LoadConfigPath, or the constructor that takes a path, sets the registry key and INI paths, may
 * create the DAT picture renderer, and then runs the load handler. The load handler restores
 * sizes, builds the tree and the full list, copies every list item into lstViewAll_Items, and
 * restores the selected node and item. Selecting a node refills the list from that copy with the
 * items of the node's category and of all its descendants. A click on an item raises
 * CloseUC_and_StartNext with the item's internal name, and TreeListCtrl_Destroy writes the state
 * back to the registry.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Data;
using System.Windows.Forms;

using Microsoft.Win32;

using Dormebex.PropertyGrid;
using Dormebex.Delegates;

using Dormebex.Interfaces;

namespace Dormebex.DordaVik.UserControls
{
	/// <summary>
	/// Summary description for TreeListCtrl.
	/// </summary>
	public class TreeListCtrl : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// The string passed is the selected item's internal name, as returned by
		/// GetSelectedBKItem.
		/// </summary>
		public delegate void OnlstViewItems_DoubleClick(string selectedItemInternalText);
		/// <summary>
		/// Raised from lstViewItems_DoubleClick, which InitializeComponent wires to both Click and
		/// DoubleClick, so a single click raises it too.
		/// </summary>
		public event OnlstViewItems_DoubleClick CloseUC_and_StartNext;

		/// <summary>
		/// When a handler is subscribed, its result replaces the control's own DesignMode in
		/// TreeListCtrl_Load, and true stops all loading.
		/// </summary>
		public event ServiceOfDesignMode ActualDesignMode;

		protected System.Windows.Forms.Panel pnlTreeCtrl;
		protected System.Windows.Forms.TreeView treeViewType;
		private System.Windows.Forms.Splitter splitter1;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Panel panelUC;
		public System.Windows.Forms.ListView lstViewItems;
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Array all  listview ITEMS
		/// </summary>
		private Array lstViewAll_Items;
		/// <summary>
		/// Recreated by each ListViewCtrlInit; each item's ImageIndex points into this list, and
		/// tbIconSize_Scroll adds bitmaps to it in item order.
		/// </summary>
		private System.Windows.Forms.ImageList myListViewImageList;

		/// <summary>
		/// Ranges from 16 to 256 with a default of 64; the value sets both width and height of the
		/// list icons.
		/// </summary>
		private System.Windows.Forms.TrackBar tbIconSize;

		/// <summary>
		/// When set, list icons are drawn from this renderer for each item's internal name and the
		/// ItemIcon file entries are ignored.
		/// </summary>
		private DrawDATPicture m_drawDATPicture = null;

		public System.Windows.Forms.Button btnOK;
		public System.Windows.Forms.Button btnCancel;

		private string m_strConfigPath = string.Empty;

		/// <summary>
		/// Stays empty until LoadConfigPath runs, and while it is empty TreeListCtrl_Load returns
		/// without building anything.
		/// </summary>
		private string m_regPath = string.Empty;

		private string m_listViewInitFile = string.Empty;
		private string m_treeViewInitFile = string.Empty;

		/// <summary>
		/// Set only at the end of a complete load; it blocks a second build and gates the registry
		/// write in TreeListCtrl_Destroy.
		/// </summary>
		private bool m_IsInitialised = false;

		public DrawDATPicture GetDrawDATPicture
		{
			get
			{
				return m_drawDATPicture;
			}
			set
			{
				m_drawDATPicture = value;
			}
		}

		public string ConfigPath
		{
			get
			{
				return m_strConfigPath;
			}
			set
			{
				m_strConfigPath = value;
			}
		}

		public string RegPath
		{
			get
			{
				return m_regPath;
			}
			set
			{
				m_regPath = value;
			}
		}

		public string GetListViewInitFile
		{
			get
			{
				return m_listViewInitFile;
			}
			set
			{
				m_listViewInitFile = value;
			}
		}

		#region Constructors
		/// <summary>
		/// With this constructor the paths stay empty, so the Load event builds nothing until
		/// LoadConfigPath is called; button captions come from the text table by number.
		/// </summary>
		public TreeListCtrl()
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			btnOK.Text = NemAll_UtilityGeneral.LL_get_text(100460);
			btnCancel.Text = NemAll_UtilityGeneral.LL_get_text(100461);
		}

		/// <summary>
		/// Unlike the default constructor, this one leaves the button captions at their designer
		/// values.
		/// </summary>
		public TreeListCtrl(string strConfigPath)
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			LoadConfigPath(strConfigPath);
		}
		#endregion

		/// <summary>
		/// Paths and renderer are set before the load call at the end, which needs them. For
		/// strConfigPath "Foo" the registry key is the base key plus "\NET_TreeListCtrl\Foo", and
		/// both INI files sit in the ETC folder under "Config.Net\Foo\".
		/// </summary>
		public void LoadConfigPath(string strConfigPath)
		{
			m_strConfigPath = strConfigPath;

			string strReg = NemAll_Reg.NSYST_GetResRegBaseStr();
			m_regPath = strReg + "\\NET_TreeListCtrl\\" + strConfigPath;

			string strEtcPath = NemAll_FileAccess.GetETCPath();

			string strFileInitPath = strEtcPath + "Config.Net\\" + m_strConfigPath;

			m_treeViewInitFile = strFileInitPath + "\\TreeItems.de.ini";
			m_listViewInitFile = strFileInitPath + "\\ListViewItems.ini";

			IniFile uIni = new IniFile(m_listViewInitFile);

			// .dat
			string strListViewItemIcon_PictureFile = uIni.IniReadValueStr(
				"ListViewItem", "ItemIcon_PictureFile");
			// Only a value of 1 passes true to the renderer; any other value, including a missing
			// entry, passes false.
			int iListViewItemIcon_StartPoint = uIni.IniReadValueInt(
				"ListViewItem", "ItemIcon_StartPoint");

			if (strListViewItemIcon_PictureFile != string.Empty)
			{
				string strFileDatPath = strEtcPath + strListViewItemIcon_PictureFile;
				// The DAT file is looked for in the ETC folder first, then in the configuration
				// folder; the fallback path is used without checking that it exists.
				if (!File.Exists(strFileDatPath))
				{
					strFileDatPath = strFileInitPath + "\\" + strListViewItemIcon_PictureFile;
				}
				m_drawDATPicture = new DrawDATPicture(strFileDatPath,
					(iListViewItemIcon_StartPoint == 1 ? true : false));
			}

			// The Load event also runs this handler later, and m_IsInitialised keeps the tree and
			// list from being built twice.
			TreeListCtrl_Load(null, null);
		}

		/// <summary>
		/// Reads TreeItemsCount sections in file order and builds nodes whose Tag holds the int
		/// category that list items are matched against.
		/// </summary>
		public void TreeCtrlInit()
		{
			treeViewType.BeginUpdate();
			treeViewType.Nodes.Clear();

			IniFile uIni = new IniFile(m_treeViewInitFile);
			int iTotalTreeItems = uIni.IniReadValueInt("TreeItem", "TreeItemsCount");

			// With zero or one entries no tree is built: the tree panel and splitter are removed
			// and the list panel fills the area, so the list keeps every item from
			// ListViewCtrlInit.
			if (iTotalTreeItems <= 1)
			{
				panelUC.SuspendLayout();
				panelUC.Controls.Clear();
				panelUC.Controls.Add(panel1);
				panelUC.ResumeLayout(false);
			}
			else
			{
				string strTreeNodeName;
				for (int i = 0; i < iTotalTreeItems; i++)
				{
					// Sections are numbered from 1, so i = 0 reads [TreeItem_1].
					strTreeNodeName = string.Format("TreeItem_{0}", i + 1);
					string strTreeNodeText = uIni.IniReadValueStr(strTreeNodeName, "ItemName");
					int iTreeNodeTreeLevel = uIni.IniReadValueInt(strTreeNodeName, "ItemLevel");
					int iTreeNodeItemCategory = uIni.IniReadValueInt(strTreeNodeName, "ItemCategory");
					int iTreeNodeItemParentCategory = uIni.IniReadValueInt(strTreeNodeName, "ItemParentCategory");

					TreeNode myTreeNode = new TreeNode(strTreeNodeText);
					myTreeNode.Tag = iTreeNodeItemCategory;

					// Level 0 makes a root; for any other level only the parent category decides
					// where the node goes, not the level value.
					if (iTreeNodeTreeLevel == 0)
					{
						treeViewType.Nodes.Add(myTreeNode);
					}
					else
					{
						// im Baum suchen (rekursiv)
						for (int iTreeItem = 0; iTreeItem < treeViewType.Nodes.Count; iTreeItem++)
						{
							// Each root subtree is searched depth first; a parent must appear
							// earlier in the file, and a node whose parent category matches no
							// node is not added at all.
							TreeNode chlid_levelTreeNode = treeViewType.Nodes[iTreeItem];
							if (LookingForParent(myTreeNode, chlid_levelTreeNode,
								iTreeNodeItemParentCategory))
							{
								break;
							}
						}
					}
				}
				Cursor.Current = Cursors.Default;

				// Only root nodes are expanded; deeper nodes stay collapsed.
				for (int i = 0; i < treeViewType.Nodes.Count; i++)
				{
					treeViewType.Nodes[i].Expand();
				}
			}

			treeViewType.EndUpdate();
		}

		/// <summary>
		/// Attaches item under the first node, in depth-first order, whose int Tag equals the
		/// category and returns true; returns false if none of itemparent's subtree matches.
		/// </summary>
		public bool LookingForParent(TreeNode item, TreeNode itemparent, int ItemParentCategory)
		{
			bool bRetVal = false;
			if ((int)itemparent.Tag == ItemParentCategory)
			{
				itemparent.Nodes.Add(item);
				bRetVal = true;
			}
			else if (itemparent.Nodes.Count > 0)
			{
				// Rekursiver Aufruf
				for (int i = 0; i < itemparent.Nodes.Count; i++)
				{
					TreeNode child_levelItemParent = itemparent.Nodes[i];
					bRetVal = LookingForParent(item, child_levelItemParent, ItemParentCategory);
					if (bRetVal)
					{
						break;
					}
				}
			}
			return bRetVal;
		}

		/// <summary>
		/// Fills the combo box with the same names and categories as the list, without touching the
		/// tree or list, but it overwrites m_strConfigPath and m_listViewInitFile.
		/// </summary>
		public void ComboBoxItemsInit(string strConfigPath, ref ComboBox cmbSelection)
		{
			// Aus ListViewCtrlInit
			m_strConfigPath = strConfigPath;

			string strEtcPath = NemAll_FileAccess.GetETCPath();

			string strFileInitPath = strEtcPath + "Config.Net\\" + m_strConfigPath;
			m_listViewInitFile = strFileInitPath + "\\ListViewItems.ini";

			IniFile uIni = new IniFile(m_listViewInitFile);
			int iListViewItemsCount = uIni.IniReadValueInt("ListViewItem", "ListViewItemsCount");

			IniFile uIniLngUnits = null;
			string strListViewItemIcon_LngFile = uIni.IniReadValueStr(
				"ListViewItem", "ItemName_LanguageFile");
			if (strListViewItemIcon_LngFile != string.Empty)
			{
				// The extension is replaced with the current language extension: if that is "xyz",
				// "Names.ini" becomes "Names.xyz"; the file is looked for in the ETC folder, then
				// in the configuration folder.
				strListViewItemIcon_LngFile = Path.GetFileNameWithoutExtension(strListViewItemIcon_LngFile) +
					"." + NemAll_UtilityLanguage.GetLanguageExtension();
				string strFileListViewItemIcon_LngFilePath = strEtcPath + strListViewItemIcon_LngFile;
				if (!File.Exists(strFileListViewItemIcon_LngFilePath))
				{
					strFileListViewItemIcon_LngFilePath = strFileInitPath + "\\" + strListViewItemIcon_LngFile;
				}
				uIniLngUnits = new IniFile(strFileListViewItemIcon_LngFilePath);
			}

			for (int i = 0; i < iListViewItemsCount; i++)
			{
				string strListViewItemName = string.Format("ListViewItem_{0}", i + 1);
				string strInternalName = uIni.IniReadValueStr(strListViewItemName, "ItemName");
				int iItemCategory = uIni.IniReadValueInt(strListViewItemName, "ItemCategory");

				string strExternalName = strInternalName;
				if (uIniLngUnits != null)
				{
					// The display name is the value under section "Bez" keyed by the internal
					// name; an empty result keeps the internal name.
					string strListViewItemText = uIniLngUnits.IniReadValueStr(
						"Bez", strInternalName);
					if (strListViewItemText != string.Empty)
					{
						strExternalName = strListViewItemText;
					}
				}

				// The combo holds ItemTagValues objects, so callers read the internal name and
				// category from the selected object.
				cmbSelection.Items.Add(new ItemTagValues(strExternalName, strInternalName, iItemCategory));
			}
		}

		/// <summary>
		/// Builds one list item per ListViewItems.ini entry, tagged with its display name, internal
		/// name and category, and gives it an icon when one is available.
		/// </summary>
		public void ListViewCtrlInit()
		{
			lstViewItems.BeginUpdate();
			lstViewItems.Items.Clear();

			// A new image list sized from the slider replaces the old one so indices start again
			// at 0.
			myListViewImageList = new ImageList();
			myListViewImageList.ImageSize = new Size(tbIconSize.Value, tbIconSize.Value);
			lstViewItems.LargeImageList = myListViewImageList;

			string strEtcPath = NemAll_FileAccess.GetETCPath();
			string strFilePath = strEtcPath + "Config.Net\\" + m_strConfigPath;

			IniFile uIni = new IniFile(m_listViewInitFile);
			int iListViewItemsCount = uIni.IniReadValueInt("ListViewItem", "ListViewItemsCount");

			IniFile uIniLngUnits = null;
			string strListViewItemIcon_LngFile = uIni.IniReadValueStr(
				"ListViewItem", "ItemName_LanguageFile");
			if (strListViewItemIcon_LngFile != string.Empty)
			{
				strListViewItemIcon_LngFile = Path.GetFileNameWithoutExtension(strListViewItemIcon_LngFile) +
					"." + NemAll_UtilityLanguage.GetLanguageExtension();
				string strFileListViewItemIcon_LngFilePath = strEtcPath + strListViewItemIcon_LngFile;
				if (!File.Exists(strFileListViewItemIcon_LngFilePath))
				{
					strFileListViewItemIcon_LngFilePath = strFilePath + "\\" + strListViewItemIcon_LngFile;
				}
				uIniLngUnits = new IniFile(strFileListViewItemIcon_LngFilePath);
			}

			for (int i = 0; i < iListViewItemsCount; i++)
			{
				string strListViewItemName = string.Format("ListViewItem_{0}", i + 1);
				string strInternalName = uIni.IniReadValueStr(strListViewItemName, "ItemName");
				string strExternalName = strInternalName;
				if (uIniLngUnits != null)
				{
					string strListViewItemText = uIniLngUnits.IniReadValueStr("Bez", strInternalName);
					if (strListViewItemText != string.Empty)
					{
						strExternalName = strListViewItemText;
					}
				}
				int iItemCategory = uIni.IniReadValueInt(strListViewItemName, "ItemCategory");
				string strListViewItemIcon = uIni.IniReadValueStr(strListViewItemName, "ItemIcon");

				ListViewItem itemItem = new ListViewItem(strExternalName);
				itemItem.Tag = new ItemTagValues(strExternalName, strInternalName, iItemCategory);

				// The DAT renderer takes precedence, so with it every item gets an image in
				// creation order; otherwise "none" leaves the item without an image.
				if (m_drawDATPicture != null)
				{
					m_drawDATPicture.ReadElemente(strInternalName);
					Bitmap aus = m_drawDATPicture.GetBitmap(myListViewImageList.ImageSize);

					myListViewImageList.Images.Add(aus);

					// Points at the image just added, the last one in the list.
					itemItem.ImageIndex = myListViewImageList.Images.Count - 1;
				}
				else if (strListViewItemIcon.CompareTo("none") != 0)
				{
					// The icon name is appended to the configuration folder with no separator, so
					// the ItemIcon value must begin with one.
					myListViewImageList.Images.Add(System.Drawing.Image.FromFile(strFilePath + strListViewItemIcon));
					itemItem.ImageIndex = myListViewImageList.Images.Count - 1;
				}
				lstViewItems.Items.Add(itemItem);
			}
			Cursor.Current = Cursors.Default;

			lstViewItems.EndUpdate();
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.pnlTreeCtrl = new System.Windows.Forms.Panel();
			this.treeViewType = new System.Windows.Forms.TreeView();
			this.splitter1 = new System.Windows.Forms.Splitter();
			this.panel1 = new System.Windows.Forms.Panel();
			this.lstViewItems = new System.Windows.Forms.ListView();
			this.panelUC = new System.Windows.Forms.Panel();
			this.tbIconSize = new System.Windows.Forms.TrackBar();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.pnlTreeCtrl.SuspendLayout();
			this.panel1.SuspendLayout();
			this.panelUC.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.tbIconSize)).BeginInit();
			this.SuspendLayout();
			// 
			// pnlTreeCtrl
			// 
			this.pnlTreeCtrl.Controls.Add(this.treeViewType);
			this.pnlTreeCtrl.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlTreeCtrl.Location = new System.Drawing.Point(0, 0);
			this.pnlTreeCtrl.Name = "pnlTreeCtrl";
			this.pnlTreeCtrl.Size = new System.Drawing.Size(464, 280);
			this.pnlTreeCtrl.TabIndex = 0;
			// 
			// treeViewType
			// 
			this.treeViewType.BackColor = System.Drawing.SystemColors.Window;
			this.treeViewType.Dock = System.Windows.Forms.DockStyle.Fill;
			this.treeViewType.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F,
				System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.treeViewType.HideSelection = false;
			this.treeViewType.ImageIndex = -1;
			this.treeViewType.Location = new System.Drawing.Point(0, 0);
			this.treeViewType.Name = "treeViewType";
			this.treeViewType.SelectedImageIndex = -1;
			this.treeViewType.Size = new System.Drawing.Size(464, 280);
			this.treeViewType.TabIndex = 0;
			this.treeViewType.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeViewType_AfterSelect);
			// 
			// splitter1
			// 
			this.splitter1.Dock = System.Windows.Forms.DockStyle.Top;
			this.splitter1.Location = new System.Drawing.Point(0, 280);
			this.splitter1.Name = "splitter1";
			this.splitter1.Size = new System.Drawing.Size(464, 2);
			this.splitter1.TabIndex = 1;
			this.splitter1.TabStop = false;
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.lstViewItems);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.Location = new System.Drawing.Point(0, 282);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(464, 206);
			this.panel1.TabIndex = 2;
			// 
			// lstViewItems
			// 
			this.lstViewItems.BackColor = System.Drawing.SystemColors.Window;
			this.lstViewItems.Dock = System.Windows.Forms.DockStyle.Fill;
			this.lstViewItems.FullRowSelect = true;
			this.lstViewItems.HideSelection = false;
			this.lstViewItems.Location = new System.Drawing.Point(0, 0);
			this.lstViewItems.MultiSelect = false;
			this.lstViewItems.Name = "lstViewItems";
			this.lstViewItems.Size = new System.Drawing.Size(464, 206);
			this.lstViewItems.TabIndex = 0;
			this.lstViewItems.Click += new System.EventHandler(this.lstViewItems_DoubleClick);
			this.lstViewItems.DoubleClick += new System.EventHandler(this.lstViewItems_DoubleClick);
			this.lstViewItems.MouseMove += new System.Windows.Forms.MouseEventHandler(this.lstViewItems_MouseMove);
			this.lstViewItems.MouseLeave += new System.EventHandler(this.lstViewItems_MouseLeave);
			// 
			// panelUC
			// 
			this.panelUC.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right)));
			this.panelUC.Controls.Add(this.panel1);
			this.panelUC.Controls.Add(this.splitter1);
			this.panelUC.Controls.Add(this.pnlTreeCtrl);
			this.panelUC.Location = new System.Drawing.Point(0, 0);
			this.panelUC.Name = "panelUC";
			this.panelUC.Size = new System.Drawing.Size(464, 488);
			this.panelUC.TabIndex = 3;
			// 
			// tbIconSize
			// 
			this.tbIconSize.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
				| System.Windows.Forms.AnchorStyles.Right)));
			this.tbIconSize.AutoSize = false;
			this.tbIconSize.Cursor = System.Windows.Forms.Cursors.Default;
			this.tbIconSize.LargeChange = 64;
			this.tbIconSize.Location = new System.Drawing.Point(0, 496);
			this.tbIconSize.Maximum = 256;
			this.tbIconSize.Minimum = 16;
			this.tbIconSize.Name = "tbIconSize";
			this.tbIconSize.Size = new System.Drawing.Size(288, 20);
			this.tbIconSize.SmallChange = 8;
			this.tbIconSize.TabIndex = 4;
			this.tbIconSize.TickFrequency = 8;
			this.tbIconSize.Value = 64;
			this.tbIconSize.Scroll += new System.EventHandler(this.tbIconSize_Scroll);
			// 
			// btnOK
			// 
			this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnOK.Location = new System.Drawing.Point(298, 492);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(80, 24);
			this.btnOK.TabIndex = 5;
			this.btnOK.Text = "OK";
			this.btnOK.Visible = false;
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System;
			this.btnCancel.Location = new System.Drawing.Point(384, 492);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(80, 24);
			this.btnCancel.TabIndex = 6;
			this.btnCancel.Text = "Abbrechen";
			this.btnCancel.Visible = false;
			// 
			// TreeListCtrl
			// 
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.tbIconSize);
			this.Controls.Add(this.panelUC);
			this.Controls.Add(this.btnCancel);
			this.Name = "TreeListCtrl";
			this.Size = new System.Drawing.Size(464, 520);
			this.Load += new System.EventHandler(this.TreeListCtrl_Load);
			this.pnlTreeCtrl.ResumeLayout(false);
			this.panel1.ResumeLayout(false);
			this.panelUC.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.tbIconSize)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Appends, without clearing, each stored item whose category equals the node's Tag, then
		/// recurses into every child, so a node shows its own items followed by its descendants'
		/// items in depth-first order.
		/// </summary>
		public void FillViewListAfterSelect(TreeNode treeitem)
		{
			int iSelectedOriginalCategory = (int)treeitem.Tag;

			for (int i = 0; i < lstViewAll_Items.Length; i++)
			{
				ListViewItem itemItem = (ListViewItem)lstViewAll_Items.GetValue(i);
				if (((ItemTagValues)itemItem.Tag).m_iCategory == iSelectedOriginalCategory)
				{
					lstViewItems.Items.Add(itemItem);
				}
			}

			if (treeitem.Nodes.Count > 0)
			{
				for (int i = 0; i < treeitem.Nodes.Count; i++)
				{
					FillViewListAfterSelect(treeitem.Nodes[i]);
				}
			}
		}

		private void treeViewType_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
		{
			lstViewItems.BeginUpdate();
			// The list is cleared here because FillViewListAfterSelect only appends.
			lstViewItems.Items.Clear();

			// node is the same then sender[e.Node.Handle] !!
			System.Windows.Forms.TreeNode nodeTreeItem = e.Node;
			int iSelectedOriginalCategory = (int)e.Node.Tag;

			FillViewListAfterSelect(nodeTreeItem);

			lstViewItems.EndUpdate();
		}

		/// <summary>
		/// Guards run in order: design mode, already initialised, then no registry key; each
		/// returns before anything is built.
		/// </summary>
		protected void TreeListCtrl_Load(object sender, System.EventArgs e)
		{
			bool IsDesignMode = this.DesignMode;
			if (ActualDesignMode != null)
			{
				IsDesignMode = ActualDesignMode();
			}
			if (IsDesignMode)
			{
				return;
			}

			if (m_IsInitialised)
			{
				return;
			}

			if (m_regPath == string.Empty)
			{
				return;
			}

			RegistryKey rootRegKey = Registry.CurrentUser.OpenSubKey(m_regPath);
			if (rootRegKey != null)
			{
				// Missing values default to the current sizes; the values are read back as int, as
				// TreeListCtrl_Destroy writes them.
				pnlTreeCtrl.Height = (int)rootRegKey.GetValue("pnlTreeCtrl.Height", pnlTreeCtrl.Height);
				panel1.Height = (int)rootRegKey.GetValue("panel1.Height", panel1.Height);
				tbIconSize.Value = (int)rootRegKey.GetValue("tbIconSize.Value", tbIconSize.Value);
			}

			TreeCtrlInit();
			ListViewCtrlInit();

			// Taken after ListViewCtrlInit and before any node is selected, so it holds every
			// item; later filtering removes items from the list but not from this copy.
			lstViewAll_Items = Array.CreateInstance(typeof(ListViewItem),
				lstViewItems.Items.Count);
			lstViewItems.Items.CopyTo(lstViewAll_Items, 0);

			if ((rootRegKey != null) && (treeViewType.Nodes.Count > 0))
			{
				int iSelectedOriginalItemText = (int)rootRegKey.GetValue(
					"treeViewType.SelectedNode.Tag", 0);
				// A stored 0 means no node was saved; roots are checked before their descendants.
				if (iSelectedOriginalItemText != 0)
				{
					for (int iNode = 0; iNode < treeViewType.Nodes.Count; iNode++)
					{
						TreeNode myTreeNode = treeViewType.Nodes[iNode];
						if ((int)myTreeNode.Tag == iSelectedOriginalItemText)
						{
							treeViewType.SelectedNode = myTreeNode;
							break;
						}
						else if (SelectedNode(myTreeNode, iSelectedOriginalItemText))
						{
							break;
						}
					}
				}
			}

			// Setting SelectedNode raises AfterSelect, which refills the list, so the item search
			// below runs over that node's items.
			if ((treeViewType.SelectedNode == null) && (treeViewType.Nodes.Count > 0))
			{
				treeViewType.SelectedNode = treeViewType.Nodes[0];
			}

			if ((rootRegKey != null) && (lstViewItems.Items.Count > 0))
			{
				string strInternalSelectionName = (string)rootRegKey.GetValue(
					"lstViewItems.SelectedItem.InternalName", string.Empty);
				if (strInternalSelectionName != string.Empty)
				{
					for (int iLVI = 0; iLVI < lstViewItems.Items.Count; iLVI++)
					{
						ItemTagValues myItemTagValues = (ItemTagValues)lstViewItems.Items[iLVI].Tag;
						if (myItemTagValues.m_strInternalName.CompareTo(strInternalSelectionName) == 0)
						{
							lstViewItems.SelectedItems.Clear();
							lstViewItems.Items[iLVI].Selected = true;
							lstViewItems.EnsureVisible(iLVI);
							break;
						}
					}
				}
			}
			// Falls back to the first item when no saved item was found in the current list.
			if ((lstViewItems.SelectedItems.Count == 0) && (lstViewItems.Items.Count > 0))
			{
				lstViewItems.Items[0].Selected = true;
			}

			m_IsInitialised = true;
		}

		/// <summary>
		/// Searches only the descendants of parent, depth first, selects the first node whose Tag
		/// matches and returns true; the caller checks the root itself.
		/// </summary>
		private bool SelectedNode(TreeNode parent, int selectedNode)
		{
			for (int iChildNode = 0; iChildNode < parent.Nodes.Count; iChildNode++)
			{
				TreeNode child_levelTreeNode = parent.Nodes[iChildNode];
				if ((int)child_levelTreeNode.Tag == selectedNode)
				{
					treeViewType.SelectedNode = child_levelTreeNode;
					return true;
				}
				else if (SelectedNode(child_levelTreeNode, selectedNode))
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Draws a two-pixel gray line along the bottom and right edges of the item under the
		/// cursor and paints the same lines in the background color on all others; the lines are
		/// drawn on the window directly, not in a paint handler.
		/// </summary>
		private void lstViewItems_MouseMove(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			IntPtr patch = new IntPtr();
			patch = lstViewItems.Handle;
			Graphics grfx = Graphics.FromHwnd(patch);
			for (int iLVI = 0; iLVI < lstViewItems.Items.Count; iLVI++)
			{
				Rectangle myItemRect = lstViewItems.GetItemRect(iLVI);
				if (myItemRect.Contains(e.X, e.Y))
				{
					Pen sp = new Pen(Color.Gray, 2);
					grfx.DrawLine(sp, myItemRect.Left, myItemRect.Bottom, myItemRect.Right, myItemRect.Bottom);
					grfx.DrawLine(sp, myItemRect.Right, myItemRect.Bottom, myItemRect.Right, myItemRect.Top);
				}
				else
				{
					Pen sp = new Pen(lstViewItems.BackColor, 2);
					grfx.DrawLine(sp, myItemRect.Left, myItemRect.Bottom, myItemRect.Right, myItemRect.Bottom);
					grfx.DrawLine(sp, myItemRect.Right, myItemRect.Bottom, myItemRect.Right, myItemRect.Top);
				}
			}
			grfx.Dispose();
		}

		/// <summary>
		/// Paints over the hover lines of every item in the background color.
		/// </summary>
		private void lstViewItems_MouseLeave(object sender, System.EventArgs e)
		{
			IntPtr patch = new IntPtr();
			patch = lstViewItems.Handle;
			Graphics grfx = Graphics.FromHwnd(patch);
			for (int iLVI = 0; iLVI < lstViewItems.Items.Count; iLVI++)
			{
				Rectangle myItemRect = lstViewItems.GetItemRect(iLVI);
				Pen sp = new Pen(lstViewItems.BackColor, 2);
				grfx.DrawLine(sp, myItemRect.Left, myItemRect.Bottom, myItemRect.Right, myItemRect.Bottom);
				grfx.DrawLine(sp, myItemRect.Right, myItemRect.Bottom, myItemRect.Right, myItemRect.Top);
			}
			grfx.Dispose();
		}

		/// <summary>
		/// Passes the internal name, which is the saved registry value when no item is selected.
		/// </summary>
		protected virtual void lstViewItems_DoubleClick(object sender, System.EventArgs e)
		{
			if (CloseUC_and_StartNext != null)
			{
				CloseUC_and_StartNext(GetSelectedBKItem());
			}
		}

		/// <summary>
		/// Writes the state only after a complete load; CreateSubKey creates the key if it is
		/// absent, and the node tag is written only when a node is selected.
		/// </summary>
		public void TreeListCtrl_Destroy()
		{
			if (m_IsInitialised)
			{
				RegistryKey rootRegKey = Registry.CurrentUser.CreateSubKey(m_regPath);
				if (rootRegKey != null)
				{
					rootRegKey.SetValue("pnlTreeCtrl.Height", pnlTreeCtrl.Height);
					rootRegKey.SetValue("panel1.Height", panel1.Height);
					rootRegKey.SetValue("tbIconSize.Value", tbIconSize.Value);

					TreeNode myTreeNode = treeViewType.SelectedNode;
					if (myTreeNode != null)
					{
						rootRegKey.SetValue("treeViewType.SelectedNode.Tag", (int)myTreeNode.Tag);
					}

					rootRegKey.SetValue("lstViewItems.SelectedItem.InternalName", this.GetSelectedBKItem());
				}
			}
		}

		/// <summary>
		/// Returns the internal name of the first selected item, otherwise the last saved name from
		/// the registry, otherwise an empty string.
		/// </summary>
		public string GetSelectedBKItem()
		{
			if ((lstViewItems != null) && (lstViewItems.SelectedItems.Count > 0))
			{
				return ((ItemTagValues)lstViewItems.SelectedItems[0].Tag).m_strInternalName;
			}
			else
			{
				RegistryKey rootRegKey = Registry.CurrentUser.OpenSubKey(m_regPath);
				if (rootRegKey != null)
				{
					return (string)rootRegKey.GetValue("lstViewItems.SelectedItem.InternalName", string.Empty);
				}
			}
			return string.Empty;
		}

		public string GetSelectedBKItemText()
		{
			if ((lstViewItems != null) && (lstViewItems.SelectedItems.Count > 0))
			{
				return lstViewItems.SelectedItems[0].Text;
			}
			return string.Empty;
		}

		/// <summary>
		/// Searches the full copy rather than the visible list, so it finds items hidden by the
		/// current node; the first internal name equal to ID wins.
		/// </summary>
		public string GetSelectedBKItemText(string ID)
		{
			for (int i = 0; i < lstViewAll_Items.Length; i++)
			{
				ListViewItem itemItem = (ListViewItem)lstViewAll_Items.GetValue(i);
				ItemTagValues myItemTagValues = (ItemTagValues)itemItem.Tag;
				if (myItemTagValues.m_strInternalName.CompareTo(ID) == 0)
				{
					return itemItem.Text;
				}
			}
			return string.Empty;
		}

		/// <summary>
		/// Only DAT-drawn icons are resized; with file icons the slider has no effect. Bitmaps are
		/// added in snapshot order, the order ListViewCtrlInit used, so image index i again belongs
		/// to item i.
		/// </summary>
		private void tbIconSize_Scroll(object sender, System.EventArgs e)
		{
			if (m_drawDATPicture != null)
			{
				lstViewItems.BeginUpdate();
				myListViewImageList.ImageSize = new Size(tbIconSize.Value, tbIconSize.Value);
				lstViewItems.LargeImageList = myListViewImageList;

				for (int i = 0; i < lstViewAll_Items.Length; i++)
				{
					ListViewItem itemItem = (ListViewItem)lstViewAll_Items.GetValue(i);
					m_drawDATPicture.ReadElemente(((ItemTagValues)itemItem.Tag).m_strInternalName);
					Bitmap aus = m_drawDATPicture.GetBitmap(myListViewImageList.ImageSize);
					myListViewImageList.Images.Add(aus);
				}

				lstViewItems.EndUpdate();
				lstViewItems.Refresh();
			}
		}
	}
}
