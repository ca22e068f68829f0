/*
 * Wraps a TreeView of root items, each with one level of child items, and reports selections and
 * right-clicks to its owner through two events. Selections are reported as a root index plus an
 * index below it. SelectNode and SelectedItem also address nodes by root and child index.
 * ClearTreeView keeps the selection event quiet while nodes are removed.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace Dormebex.DordaVik.UserControls
{
	public class BaseTree_Ctrl : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.TreeView baseTreeView;
		/// <summary>
		/// True only inside ClearTreeView, so any AfterSelect raised while nodes are removed is not
		/// forwarded.
		/// </summary>
		private bool clear_action;
		private System.ComponentModel.Container components;

		public delegate void SelectedItemChangeDelegate(object sender, int parent_item, int item_index);
		public event SelectedItemChangeDelegate SelectedItemChange;
		public delegate void CallTheContextMenuDelegate(object sender, MouseEventArgs e);
		public event CallTheContextMenuDelegate CallTheContextMenu;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Von Windows Form Designer generierter Code
		private void InitializeComponent()
		{
			this.baseTreeView = new System.Windows.Forms.TreeView();
			this.SuspendLayout();
			// 
			// baseTreeView
			// 
			this.baseTreeView.Dock = System.Windows.Forms.DockStyle.Fill;
			this.baseTreeView.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((Byte)(0)));
			this.baseTreeView.HideSelection = false;
			this.baseTreeView.ImageIndex = -1;
			this.baseTreeView.Location = new System.Drawing.Point(0, 0);
			this.baseTreeView.Name = "baseTreeView";
			this.baseTreeView.SelectedImageIndex = -1;
			this.baseTreeView.Size = new System.Drawing.Size(216, 176);
			this.baseTreeView.TabIndex = 0;
			this.baseTreeView.MouseUp += new System.Windows.Forms.MouseEventHandler(this.baseTreeView_MouseUp);
			this.baseTreeView.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.baseTreeView_AfterSelect);
			// 
			// BaseTree_Ctrl
			// 
			this.Controls.Add(this.baseTreeView);
			this.Name = "BaseTree_Ctrl";
			this.Size = new System.Drawing.Size(216, 176);
			this.ResumeLayout(false);
		}
		#endregion

		public BaseTree_Ctrl()
		{
			// This call is required by the Windows Form Designer.
			InitializeComponent();
		}

		/// <summary>
		/// Counts the roots plus their direct children only; e.g. two roots with three and zero
		/// children give 5.
		/// </summary>
		public int CountOfItems()
		{
			int count = 0;
			for(int i=0;i<baseTreeView.Nodes.Count;i++)
			{
				count++;
				TreeNode pNode = baseTreeView.Nodes[i];
				if(pNode.Nodes.Count>0)
				{
					count +=pNode.Nodes.Count;
				}
			}

			return count;
		}

		/// <summary>
		/// Returns the index of the selected root, or of the root above a selected child, and 0
		/// when nothing is selected.
		/// </summary>
		public int SelectedItem()
		{
			int itemIndex = 0;

			if(baseTreeView.SelectedNode!=null)
			{
				if(baseTreeView.SelectedNode.Parent!=null)
					itemIndex = baseTreeView.SelectedNode.Parent.Index;
				else
					itemIndex = baseTreeView.SelectedNode.Index;
			}

			return itemIndex;
		}

		public TreeNode AddItem(string itemstr)
		{
			TreeNode item = new TreeNode(itemstr);
			baseTreeView.Nodes.Add(item);
			return item;
		}

		public void AddItem(TreeNode parentItem, string itemstr)
		{
			TreeNode item = new TreeNode(itemstr);
			parentItem.Nodes.Add(item);
			// Expands the parent so the new child is visible.
			parentItem.Expand();
		}
		public void _BeginUpdate()
		{
			baseTreeView.BeginUpdate();
		}
		public void _EndUpdate()
		{
			baseTreeView.EndUpdate();
		}
		/// <summary>
		/// Returns whether the selection moved. A child moves to its next sibling, or else to the
		/// next root. A root expands and moves to its first child, or else to the next root. The
		/// last node gives false.
		/// </summary>
		public bool SelectNextItem()
		{
			bool bSelect = false;

			// With a single root nothing moves. Without a selection it moves to the first root.
			if(baseTreeView.Nodes.Count > 1)
			{
				TreeNode pNode = baseTreeView.SelectedNode;
				if(pNode == null)
				{
					baseTreeView.SelectedNode = baseTreeView.Nodes[0];
					bSelect = true;
				}
				else if(pNode.Parent != null)
				{
					if(pNode.NextNode != null)
					{
						baseTreeView.SelectedNode = pNode.NextNode;
						bSelect = true;
					}
					else if(pNode.Parent.NextNode != null)
					{
						baseTreeView.SelectedNode = pNode.Parent.NextNode;
						bSelect = true;
					}
					else
						bSelect = false;
				}
				else
				{
					// Elternknoten
					if(pNode.Nodes.Count > 0)
					{
						pNode.Expand();
						baseTreeView.SelectedNode = pNode.Nodes[0];
						bSelect = true;
					}
					else if(pNode.NextNode != null)
					{
						baseTreeView.SelectedNode = pNode.NextNode;
						bSelect = true;
					}
					else
						bSelect = false;

				}
			}

			return bSelect;
		}

		/// <summary>
		/// A valid parent index selects its child at index. Any other parent index, such as -1,
		/// makes index pick a root, e.g. SelectNode(-1, 2) selects the third root. Out-of-range
		/// values select nothing.
		/// </summary>
		public void SelectNode(int parent_item_index, int index)
		{
			if(baseTreeView != null && baseTreeView.Nodes.Count > 0)
			{
				if(parent_item_index >= 0 && parent_item_index < baseTreeView.Nodes.Count)
				{
					TreeNode pNode = baseTreeView.Nodes[parent_item_index];
					if(index >= 0 && index < pNode.Nodes.Count)
					{
						baseTreeView.SelectedNode = pNode.Nodes[index];
					}
				}
				else
				{
					if(index >= 0 && index < baseTreeView.Nodes.Count)
					{
						baseTreeView.SelectedNode = baseTreeView.Nodes[index];
					}
				}
			}
		}

		public void ClearTreeView()
		{
			clear_action = true;

			foreach(TreeNode pNode in baseTreeView.Nodes)
			{
				pNode.Nodes.Clear();
			}

			baseTreeView.Nodes.Clear();
			clear_action = false;
		}

		/// <summary>
		/// A child reports (parent index, own index), while a root reports (own index, 0), so root
		/// 2 and the first child of root 2 both raise (2, 0).
		/// </summary>
		private void baseTreeView_AfterSelect(object sender, TreeViewEventArgs e)
		{
			if(SelectedItemChange != null && !clear_action)
			{
				int parndex = -1;
				int index = e.Node.Index;
				if(e.Node.Parent!=null)
					parndex =e.Node.Parent.Index;
				else
				{
					parndex = index;
					index = 0;
				}
				SelectedItemChange(this, parndex, index); 
			}
		}

		/// <summary>
		/// Only the right button raises CallTheContextMenu, and it passes on the original mouse
		/// arguments.
		/// </summary>
		private void baseTreeView_MouseUp(object sender, MouseEventArgs e)
		{
			if(e.Button == MouseButtons.Right && CallTheContextMenu != null)
			{
				CallTheContextMenu(this, e);
			}
		}

	}
}
