/*
 * A Windows Forms control that wraps a TreeView and, when it loads, fills it with one of five
 * fixed trees of parameter pages. The tree is chosen from the static SteelProfileDlg.DlgType and
 * SteelProfileDlg.elementtype. Each node's Tag holds a page number, either as an enum value or as
 * a counter. Selecting a node turns that number into a wall or floor event for subscribers.
 * Expanding or collapsing the Einbauteilparameter group swaps its icon. SelectNextPGItem lets a
 * caller step through the leaf pages in order, wrapping back to the first.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Dormebex.UserControl.NemPropertyPage;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
	public class SteelProfileTree_Ctrl : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Signature of the handlers that receive floor page selections; item is the selected
		/// node's Tag cast to SteelProfileFloorTreeItems.
		/// </summary>
		public delegate void SelectedFloorItemChangeDelegate(object sender, SteelProfileFloorTreeItems item);
		public delegate void SelectedWallItemChangeDelegate(object sender, SteelProfileWallTreeItems item);

		private TreeView treeView1;
		private ImageList imList_TreeIcons;
		private IContainer components;
		/// <summary>
		/// Exposes the inner tree so the stepping logic and callers can read or set its selection.
		/// </summary>
		public TreeView MyTreeView
		{
			get
			{
				return treeView1;
			}
		}
		/// <summary>
		/// Each backing delegate stays null until something subscribes, which is why
		/// treeView1_AfterSelect checks it before invoking.
		/// </summary>
		private SelectedWallItemChangeDelegate selectedWallItemChange;
		private SelectedFloorItemChangeDelegate selectedFloorItemChange;
		/// <summary>
		/// Explicit accessors combine and remove handlers on the private delegate field, so
		/// subscribing twice calls the handler twice.
		/// </summary>
		public event SelectedWallItemChangeDelegate SelectedWallItemChange
		{
			add
			{
				selectedWallItemChange = (SelectedWallItemChangeDelegate)Delegate.Combine(selectedWallItemChange, value);
			}
			remove
			{
				selectedWallItemChange = (SelectedWallItemChangeDelegate)Delegate.Remove(selectedWallItemChange, value);
			}
		}
		public event SelectedFloorItemChangeDelegate SelectedFloorItemChange
		{
			add
			{
				selectedFloorItemChange = (SelectedFloorItemChangeDelegate)Delegate.Combine(selectedFloorItemChange, value);
			}
			remove
			{
				selectedFloorItemChange = (SelectedFloorItemChangeDelegate)Delegate.Remove(selectedFloorItemChange, value);
			}
		}
		public SteelProfileTree_Ctrl()
		{
			InitializeComponent();
			// Runs after InitializeComponent so the configured caption colour replaces the Teal
			// set there.
			treeView1.ForeColor = NemPG_Config.Config.ActiveCaption;
		}
		/// <summary>
		/// Builds a single group node with three shell leaves. Leaves show image 0, or image 1 when
		/// selected; group nodes use image 2 in both states.
		/// </summary>
		public void SchalenAttribWallTreeInit()
		{
			// Here Tags are SteelProfileWallTreeItems values, whereas WallTreeInit and
			// FloorTreeInit store plain counters.
			TreeNode node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALENATTRIBUTE"));
			node.ImageIndex = 2;
			node.SelectedImageIndex = 2;
			node.Tag = SteelProfileWallTreeItems.Schalenanttribute;
			TreeNode child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_AUSS"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = SteelProfileWallTreeItems.Aussenschale;
			node.Nodes.Add(child);
			child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_PROF"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = SteelProfileWallTreeItems.Profilschale;
			node.Nodes.Add(child);
			child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_INN"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = SteelProfileWallTreeItems.Innenschale;
			node.Nodes.Add(child);
			treeView1.Nodes.Add(node);
		}
		public void EBTWallTreeInit()
		{
			TreeNode node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_EBT_PARAM"));
			node.ImageIndex = 2;
			node.SelectedImageIndex = 2;
			node.Tag = SteelProfileWallTreeItems.Einbauteilparameter;
			TreeNode child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_VERANKER"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = SteelProfileWallTreeItems.Verankerungselemente;
			node.Nodes.Add(child);
			child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_AUSSTEIFUNG"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = SteelProfileWallTreeItems.Aussteifungselmente;
			node.Nodes.Add(child);
			treeView1.Nodes.Add(node);
		}
		public void EBTFloorTreeInit()
		{
			TreeNode node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_EBT_PARAM"));
			node.ImageIndex = 2;
			node.SelectedImageIndex = 2;
			node.Tag = SteelProfileFloorTreeItems.Einbauteilparameter;
			TreeNode child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_MONTAGE_ABHEBE"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = SteelProfileFloorTreeItems.MontageabhebeAnker;
			node.Nodes.Add(child);
			treeView1.Nodes.Add(node);
		}
		/// <summary>
		/// Tags count up from 0 in insertion order: Schalenattribute 0, its three shells 1 to 3,
		/// Oeffnungs 4, EBT group 5, Veranker 6, Aussteifung 7. treeView1_AfterSelect relies on
		/// this numbering to skip the group nodes.
		/// </summary>
		public void WallTreeInit()
		{
			int num = 0;
			TreeNode node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALENATTRIBUTE"));
			node.ImageIndex = 2;
			node.SelectedImageIndex = 2;
			node.Tag = num;
			TreeNode child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_AUSS"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = ++num;
			node.Nodes.Add(child);
			child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_PROF"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = ++num;
			node.Nodes.Add(child);
			child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_INN"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = ++num;
			node.Nodes.Add(child);
			treeView1.Nodes.Add(node);
			node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_OEFFNUNGS_PARAM"));
			node.ImageIndex = 0;
			node.SelectedImageIndex = 1;
			node.Tag = ++num;
			treeView1.Nodes.Add(node);
			node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_EBT_PARAM"));
			node.ImageIndex = 2;
			node.SelectedImageIndex = 2;
			node.Tag = ++num;
			child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_VERANKER"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = ++num;
			node.Nodes.Add(child);
			child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_AUSSTEIFUNG"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = ++num;
			node.Nodes.Add(child);
			treeView1.Nodes.Add(node);
		}
		/// <summary>
		/// Counter tags here are Profil 0, Oeffnungs 1, EBT group 2, Montage 3, Randeinfassung 4;
		/// tag 2 is the one group that treeView1_AfterSelect ignores.
		/// </summary>
		public void FloorTreeInit()
		{
			int num = 0;
			TreeNode node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_PROFIL_PARAM"));
			node.ImageIndex = 0;
			node.SelectedImageIndex = 1;
			node.Tag = num;
			treeView1.Nodes.Add(node);
			node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_OEFFNUNGS_PARAM"));
			node.ImageIndex = 0;
			node.SelectedImageIndex = 1;
			node.Tag = ++num;
			treeView1.Nodes.Add(node);
			node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_EBT_PARAM"));
			node.ImageIndex = 2;
			node.SelectedImageIndex = 2;
			node.Tag = ++num;
			TreeNode child = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_MONTAGE_ABHEBE"));
			child.ImageIndex = 0;
			child.SelectedImageIndex = 1;
			child.Tag = ++num;
			node.Nodes.Add(child);
			treeView1.Nodes.Add(node);
			node = new TreeNode(SteelProfileDlg.STR_TABLE.GetString("IDS_RANDEINFASSUNG"));
			node.ImageIndex = 0;
			node.SelectedImageIndex = 1;
			node.Tag = ++num;
			treeView1.Nodes.Add(node);
		}
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		/// <summary>
		/// Layout and appearance come from the resource manager. This method also wires the tree's
		/// select, expand and collapse events and the control's Load event.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(SteelProfileGUI.SteelProfileTree_Ctrl));
			this.treeView1 = new System.Windows.Forms.TreeView();
			this.imList_TreeIcons = new System.Windows.Forms.ImageList(this.components);
			this.SuspendLayout();
			// 
			// treeView1
			// 
			this.treeView1.AccessibleDescription = resources.GetString("treeView1.AccessibleDescription");
			this.treeView1.AccessibleName = resources.GetString("treeView1.AccessibleName");
			this.treeView1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("treeView1.Anchor")));
			this.treeView1.BackColor = System.Drawing.SystemColors.Window;
			this.treeView1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("treeView1.BackgroundImage")));
			this.treeView1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("treeView1.Dock")));
			this.treeView1.Enabled = ((bool)(resources.GetObject("treeView1.Enabled")));
			this.treeView1.Font = ((System.Drawing.Font)(resources.GetObject("treeView1.Font")));
			this.treeView1.ForeColor = System.Drawing.Color.Teal;
			this.treeView1.HideSelection = false;
			this.treeView1.ImageIndex = ((int)(resources.GetObject("treeView1.ImageIndex")));
			this.treeView1.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("treeView1.ImeMode")));
			this.treeView1.Indent = ((int)(resources.GetObject("treeView1.Indent")));
			this.treeView1.ItemHeight = ((int)(resources.GetObject("treeView1.ItemHeight")));
			this.treeView1.Location = ((System.Drawing.Point)(resources.GetObject("treeView1.Location")));
			this.treeView1.Name = "treeView1";
			this.treeView1.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("treeView1.RightToLeft")));
			this.treeView1.SelectedImageIndex = ((int)(resources.GetObject("treeView1.SelectedImageIndex")));
			this.treeView1.Size = ((System.Drawing.Size)(resources.GetObject("treeView1.Size")));
			this.treeView1.TabIndex = ((int)(resources.GetObject("treeView1.TabIndex")));
			this.treeView1.Text = resources.GetString("treeView1.Text");
			this.treeView1.Visible = ((bool)(resources.GetObject("treeView1.Visible")));
			this.treeView1.AfterExpand += new System.Windows.Forms.TreeViewEventHandler(this.treeView1_AfterExpand);
			this.treeView1.AfterCollapse += new System.Windows.Forms.TreeViewEventHandler(this.treeView1_AfterCollapse);
			this.treeView1.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView1_AfterSelect);
			// 
			// imList_TreeIcons
			// 
			this.imList_TreeIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit;
			this.imList_TreeIcons.ImageSize = ((System.Drawing.Size)(resources.GetObject("imList_TreeIcons.ImageSize")));
			this.imList_TreeIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imList_TreeIcons.ImageStream")));
			this.imList_TreeIcons.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// SteelProfileTree_Ctrl
			// 
			this.AccessibleDescription = resources.GetString("$this.AccessibleDescription");
			this.AccessibleName = resources.GetString("$this.AccessibleName");
			this.AutoScroll = ((bool)(resources.GetObject("$this.AutoScroll")));
			this.AutoScrollMargin = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
			this.AutoScrollMinSize = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
			this.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
			this.Controls.Add(this.treeView1);
			this.Enabled = ((bool)(resources.GetObject("$this.Enabled")));
			this.Font = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
			this.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
			this.Location = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
			this.Name = "SteelProfileTree_Ctrl";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.Load += new System.EventHandler(this.SteelProfileTree_Ctrl_Load);
			this.ResumeLayout(false);

		}
		private void treeView1_AfterSelect(object sender, TreeViewEventArgs e)
		{
			// Unboxes the Tag as int, so both counter tags and enum tags reach the same switch.
			int itemIndex = (int)e.Node.Tag;
			switch (SteelProfileDlg.elementtype)
			{
				case Dormebex.Interfaces.ElementType.ET_WALL: 
				{
					// Tags 0 and 5 are the group nodes of the WallTreeInit tree. Selecting them
					// raises nothing, and neither does any tag outside 0 to 7.
					if (itemIndex != 5 && itemIndex != 0)
					{
						if (selectedWallItemChange != null)
						{
							if (itemIndex >= 0 && itemIndex < 8)
							{
								selectedWallItemChange(this, (SteelProfileWallTreeItems)itemIndex);
							}
						}
					}
					break;
				}
				case Dormebex.Interfaces.ElementType.ET_FLOOR: 
				{
					// In the FloorTreeInit tree, tag 2 is the EBT group node. For example,
					// selecting Randeinfassung (tag 4) raises the floor event with item 4.
					if (itemIndex != 2)
					{
						if (selectedFloorItemChange != null)
						{
							if (itemIndex >= 0 && itemIndex < 8)
							{
								selectedFloorItemChange(this, (SteelProfileFloorTreeItems)itemIndex);
							}
						}
					}
					break;
				}
			}
		}
		private void treeView1_AfterCollapse(object sender, TreeViewEventArgs e)
		{
			// Only the Einbauteilparameter group of the current element type is handled; every
			// other node returns early and keeps its icon.
			if (!(SteelProfileDlg.elementtype == Dormebex.Interfaces.ElementType.ET_WALL && (SteelProfileWallTreeItems)e.Node.Tag == SteelProfileWallTreeItems.Einbauteilparameter))
			{
				if (SteelProfileDlg.elementtype != Dormebex.Interfaces.ElementType.ET_FLOOR || (SteelProfileFloorTreeItems)e.Node.Tag != SteelProfileFloorTreeItems.Einbauteilparameter)
				{
					return;
				}
			}
			// Reads the node's actual state rather than assuming it from the event: image 2 when
			// collapsed, image 3 when expanded.
			if (!e.Node.IsExpanded)
			{
				e.Node.ImageIndex = 2;
				e.Node.SelectedImageIndex = 2;
			}
			else
			{
				e.Node.ImageIndex = 3;
				e.Node.SelectedImageIndex = 3;
			}
		}
		private void treeView1_AfterExpand(object sender, TreeViewEventArgs e)
		{
			// Mirrors treeView1_AfterCollapse so both events leave the icon matching IsExpanded.
			if (!(SteelProfileDlg.elementtype == Dormebex.Interfaces.ElementType.ET_WALL && (SteelProfileWallTreeItems)e.Node.Tag == SteelProfileWallTreeItems.Einbauteilparameter))
			{
				if (SteelProfileDlg.elementtype != Dormebex.Interfaces.ElementType.ET_FLOOR || (SteelProfileFloorTreeItems)e.Node.Tag != SteelProfileFloorTreeItems.Einbauteilparameter)
				{
					return;
				}
			}
			if (!e.Node.IsExpanded)
			{
				e.Node.ImageIndex = 2;
				e.Node.SelectedImageIndex = 2;
			}
			else
			{
				e.Node.ImageIndex = 3;
				e.Node.SelectedImageIndex = 3;
			}
		}
		private void SteelProfileTree_Ctrl_Load(object sender, EventArgs e)
		{
			// BeginUpdate suppresses repainting while nodes are rebuilt. Clear prevents a repeated
			// Load from appending a second copy of the tree.
			treeView1.BeginUpdate();
			treeView1.Nodes.Clear();
			// Creation and edit dialogs share the full trees. Any DlgType or element type not
			// matched leaves the tree empty.
			if (SteelProfileDlg.DlgType == Dormebex.Interfaces.DialogType.DT_Steelprofile_OnCreate || SteelProfileDlg.DlgType == Dormebex.Interfaces.DialogType.DT_Steelprofile)
			{
				switch (SteelProfileDlg.elementtype)
				{
					case Dormebex.Interfaces.ElementType.ET_WALL: 
					{
						WallTreeInit();
						break;
					}
					case Dormebex.Interfaces.ElementType.ET_FLOOR: 
					{
						FloorTreeInit();
						break;
					}
				}
			}
			else if (SteelProfileDlg.DlgType == Dormebex.Interfaces.DialogType.DT_EBT_PARAM)
			{
				switch (SteelProfileDlg.elementtype)
				{
					case Dormebex.Interfaces.ElementType.ET_WALL: 
					{
						EBTWallTreeInit();
						break;
					}
					case Dormebex.Interfaces.ElementType.ET_FLOOR: 
					{
						EBTFloorTreeInit();
						break;
					}
				}
			}
			else if (SteelProfileDlg.DlgType == Dormebex.Interfaces.DialogType.DT_OTHER_SHELL_TYPES)
			{
				SchalenAttribWallTreeInit();
			}
			// Resets the cursor once the tree is built.
			System.Windows.Forms.Cursor.Current = Cursors.Default;
			treeView1.EndUpdate();
		}
		/// <summary>
		/// Advances to the next leaf after the current selection; does nothing if nothing is
		/// selected.
		/// </summary>
		public void SelectNextPGItem()
		{
			TreeNode selectedNode = MyTreeView.SelectedNode;
			if (selectedNode == null)
			{
				return;
			}
			System.Windows.Forms.TreeNodeCollection nodes;
			if (selectedNode.Parent == null)
			{
				nodes = MyTreeView.Nodes;
			}
			else
			{
				nodes = selectedNode.Parent.Nodes;
			}
			SelectNextPGItem(nodes, selectedNode);
			// An unchanged selection means the search ran off the end of the root level, so it
			// wraps to the first leaf under the first root. Example: in the wall tree, Aussteifung
			// is the last child of the last root, so selection wraps to Aussenschale.
			if (selectedNode == MyTreeView.SelectedNode)
			{
				SelectNewNode(MyTreeView.Nodes[0]);
			}
		}
		/// <summary>
		/// Finds stn among its siblings. If a later sibling exists, it descends into it. If stn is
		/// the last sibling, it repeats the search one level up with the parent. For example,
		/// Innenschale is last under Schalenattribute, so the parent's next sibling, Oeffnungs, is
		/// selected.
		/// </summary>
		private void SelectNextPGItem(System.Windows.Forms.TreeNodeCollection tnc, TreeNode stn)
		{
			for (int i = 0; i < tnc.Count; i++)
			{
				if (stn == tnc[i])
				{
					if (i == tnc.Count - 1)
					{
						if (stn.Parent != null)
						{
							System.Windows.Forms.TreeNodeCollection nodes;
							if (stn.Parent.Parent == null)
							{
								nodes = MyTreeView.Nodes;
							}
							else
							{
								nodes = stn.Parent.Parent.Nodes;
							}
							SelectNextPGItem(nodes, stn.Parent);
						}
					}
					else
					{
						SelectNewNode(tnc[i + 1]);
					}
					break;
				}
			}
		}
		/// <summary>
		/// Follows first children down to a leaf, expanding each group on the way so the selected
		/// leaf is visible. Group nodes themselves are never selected here.
		/// </summary>
		private void SelectNewNode(TreeNode newNode)
		{
			if (newNode.Nodes.Count == 0)
			{
				MyTreeView.SelectedNode = newNode;
				return;
			}
			if (!newNode.IsExpanded)
			{
				newNode.Expand();
			}
			SelectNewNode(newNode.Nodes[0]);
		}
	}
}
