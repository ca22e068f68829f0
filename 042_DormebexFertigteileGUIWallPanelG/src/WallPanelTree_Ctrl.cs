using System;
using System.Windows.Forms;
using Dormebex.Interfaces;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
	/// <summary>
	/// The page tree of the element parameters in WallPanelDlg: general, solid panel, sandwich panel
	/// with its three shells, plinth, facing element and built-in parts. Each node's Tag is the int
	/// of its WallPanelTreeItems entry; selecting a node reports that entry.
	/// </summary>
	public class WallPanelTree_Ctrl : System.Windows.Forms.UserControl
	{
		public delegate void SelectedWallItemChangeDelegate(object sender, WallPanelTreeItems item);

		public event SelectedWallItemChangeDelegate SelectedWallItemChange;

		private TreeView treeView1;

		public TreeView MyTreeView
		{
			get { return treeView1; }
		}

		public WallPanelTree_Ctrl()
		{
			treeView1 = new TreeView();
			SuspendLayout();
			treeView1.Dock = DockStyle.Fill;
			treeView1.HideSelection = false;
			treeView1.Name = "treeView1";
			treeView1.AfterSelect += new TreeViewEventHandler(treeView1_AfterSelect);
			Controls.Add(treeView1);
			Name = "WallPanelTree_Ctrl";
			Load += new EventHandler(WallPanelTree_Ctrl_Load);
			ResumeLayout(false);
		}

		private void WallPanelTree_Ctrl_Load(object sender, EventArgs e)
		{
			WallTree_Refresh();
		}

		/// <summary>
		/// Fills the tree with the pages of the wall panel that the dialog's design describes: the
		/// solid or the sandwich panel (the standard element's type), the plinth and the facing
		/// element only when they are made. Without a design all pages are shown.
		/// </summary>
		public void WallTreeInit()
		{
			WallPanelDlg dlg = FindForm() as WallPanelDlg;
			PG_WallDesignAttrib_Data design = dlg == null ? null : dlg.pg_WallDesignAttribData;
			bool sandwichType = design != null && design.TypeStdEle == NmFtElementType.NmGT_SANDWICH_WALL_ELEMENT;
			treeView1.Nodes.Add(Node("IDS_PG_ALLGEMEIN", WallPanelTreeItems.Allgemein));
			if (design == null || !sandwichType)
				treeView1.Nodes.Add(Node("IDS_PG_WANDTAFEL_MASSIV", WallPanelTreeItems.Wandtafel_Massiv));
			if (design == null || sandwichType)
			{
				TreeNode sandwich = Node("IDS_PG_WANDTAFEL_SANDWICH", WallPanelTreeItems.Wandtafel_Sandwich);
				sandwich.Nodes.Add(Node("IDS_PG_SCHALE_SICHTBAR", WallPanelTreeItems.Wandtafel_Sandwich_SichtbareSchale));
				sandwich.Nodes.Add(Node("IDS_PG_SCHALE_DAEMM", WallPanelTreeItems.Wandtafel_Sandwich_DaemSchale));
				sandwich.Nodes.Add(Node("IDS_PG_SCHALE_UNSICHTBAR", WallPanelTreeItems.Wandtafel_Sandwich_UnsichtbareSchale));
				treeView1.Nodes.Add(sandwich);
			}
			if (design == null || design.CreateBaseEle)
				treeView1.Nodes.Add(Node("IDS_PG_SOCKEL_ELEMENT", WallPanelTreeItems.Sockelelement));
			if (design == null || design.CreateCurtainEle)
				treeView1.Nodes.Add(Node("IDS_PG_VORSATZ_ELEMENT", WallPanelTreeItems.Vorsatzelement));
			treeView1.Nodes.Add(Node("IDS_PG_EINBAUTEILE", WallPanelTreeItems.Einbauteile));
		}

		/// <summary>Builds the tree anew after the design changed which pages there are.</summary>
		public void WallTree_Refresh()
		{
			treeView1.BeginUpdate();
			treeView1.Nodes.Clear();
			WallTreeInit();
			treeView1.ExpandAll();
			treeView1.EndUpdate();
		}

		/// <summary>Selects the next page in tree order (after the last one, the first).</summary>
		public void SelectNextPGItem()
		{
			System.Collections.Generic.List<TreeNode> pages = new System.Collections.Generic.List<TreeNode>();
			foreach (TreeNode node in treeView1.Nodes)
			{
				if (node.Nodes.Count == 0)
					pages.Add(node);
				foreach (TreeNode child in node.Nodes)
					pages.Add(child);
			}
			if (pages.Count == 0)
				return;
			int index = pages.IndexOf(treeView1.SelectedNode);
			treeView1.SelectedNode = pages[(index + 1) % pages.Count];
		}

		private static TreeNode Node(string textId, WallPanelTreeItems item)
		{
			TreeNode node = new TreeNode(WallPanelDlg.STR_TABLE.GetString(textId));
			node.Tag = (int)item;
			return node;
		}

		private void treeView1_AfterSelect(object sender, TreeViewEventArgs e)
		{
			int entry = (int)e.Node.Tag;
			// The sandwich node only groups its shells: it has no page of its own.
			if (SelectedWallItemChange != null && entry >= 0 && entry < (int)WallPanelTreeItems.letzt_index && entry != (int)WallPanelTreeItems.Wandtafel_Sandwich)
				SelectedWallItemChange(this, (WallPanelTreeItems)entry);
		}
	}
}
