/*
 * Builds a two-level WinForms tree from dynamic property descriptors and works with it:
 * ErzeugenTreeView makes a node named by PropCategory for each active DynamicProperty and groups
 * it under a parent named by ParInTV when that is set; the other methods select, count and read
 * nodes. Every node reached is cast to FBG_TreeNode, so a plain TreeNode in the tree causes
 * InvalidCastException.
 */
#region [ using ]
using System;
using System.Windows.Forms;
using System.ComponentModel;
using Dormebex.Resource;
#endregion

namespace Dormebex.BeltaNo.NTreeView
{
	public class TreeViewElement 
	{
		//--------------------------------------------------------
		public int SelektierenKnotInTN(TreeView treev, TreeNodeCollection knote, int eingt)
		{
			// Searches depth-first, each parent before its children: the first node at any depth
			// whose Tn_AktiveEing equals eingt is selected and 0 is returned; 1 means there is no
			// match anywhere below knote.
			for (int i = 0; i < knote.Count; i++)
			{
				Objects.FBG_TreeNode tn = (Objects.FBG_TreeNode)knote[i];
				if (tn.Tn_AktiveEing == eingt)
				{
					treev.SelectedNode = tn; 
					return 0;
				}

				int nt = tn.GetNodeCount(true);
				if (nt > 0)
				{
					int flag = SelektierenKnotInTN(treev, tn.Nodes, eingt);
					if (flag == 0)
						return 0;
				}
			}
			return 1;
		}
		//--------------------------------------------------------
		// amount the knotes 
		public int AnzahlKnoteInTreeView(TreeNodeCollection knote)
		{
			int anz = 0;
			for (int i = 0; i < knote.Count; i++)
			{
				Objects.FBG_TreeNode tn = (Objects.FBG_TreeNode)knote[i];
				
				// GetNodeCount(true) counts all descendants, so only childless nodes add 1 and a
				// parent adds just its leaves: top level A(B, C) and D gives 2 + 1 = 3.
				int nt = tn.GetNodeCount(true);
				if (nt > 0)
					anz = anz + this.AnzahlKnoteInTreeView(tn.Nodes);
				else
					anz = anz + 1;
			}
			return anz;
		}
		//--------------------------------------------------------
		// create  from pdBaustein tree in treeview
		public void ErzeugenTreeView(ref TreeView treev, PropertyDescriptorCollection props, int aktEing, int eingTyp)
		{
			NemStringTable nstb = new NemStringTable("StringTable");
			// Redraws are held back until EndUpdate, and the selection is cleared before the nodes
			// are removed.
			treev.BeginUpdate();
			treev.SelectedNode = null;
			treev.Nodes.Clear();
			for (int i = 0; i < props.Count; i++)
			{
				NEigenschaftenBase.EigenschaftenBase.DynamicProperty pdef = (NEigenschaftenBase.EigenschaftenBase.DynamicProperty)props[i];
				if (pdef.AktiveEing > 0)
				{
					string str1 = pdef.ParInTV;
					string str2 = pdef.PropCategory;
					if ((str1 != "") || (str2 != ""))
					{
						int treevind1 = -1;
						int treevind2 = -1;
						int schnel = 0;
						// schnel becomes 1 only when either name equals the string-table entry
						// ParT_str_0014 and SchnellEing is nonzero; every node created for this
						// property gets the flag.
						if ((str1 == nstb.GetString("ParT_str_0014")) || (str2 == nstb.GetString("ParT_str_0014")))
						{ 
							if (pdef.SchnellEing != 0)
								schnel = 1;
						}
						if (str1 == "")
						{
							// Without a parent name, the node goes at the top level under its
							// PropCategory, and only once per distinct name.
							treevind1 = this.SuchenNameInTN(treev.Nodes, str2);
							if (treevind1 < 0)
							{
								Objects.FBG_TreeNode neutn1 = new Objects.FBG_TreeNode(
									pdef.AktiveEing, str2, 1, 0, schnel, pdef.OkCanIdent, pdef.AktKartIdent);
								treev.Nodes.Add(neutn1);
							}
						}
						else 
						{
							treevind1 = this.SuchenNameInTN(treev.Nodes, str1);
							if (treevind1 >= 0)
							{
								if (treevind1 >= treev.Nodes.Count)
									continue;
								treevind2 = this.SuchenNameInTN(treev.Nodes[treevind1].Nodes, str2);
							}
							else
							{
								// A new parent node carries 0 in place of an AktiveEing value, so
								// SelektierenKnotInTN never matches it for a nonzero eingt.
								Objects.FBG_TreeNode neutn1 = new Objects.FBG_TreeNode(
									0, str1, 3, 2, schnel, pdef.OkCanIdent, pdef.AktKartIdent);
								treev.Nodes.Add(neutn1);
								treevind1 = treev.Nodes.Count - 1;
							}
							if (treevind2 < 0)
							{
								Objects.FBG_TreeNode neutn2 = new Objects.FBG_TreeNode(
									pdef.AktiveEing, str2, 1, 0, schnel, pdef.OkCanIdent, pdef.AktKartIdent);
								if (treevind1 < treev.Nodes.Count)
								{
									Objects.FBG_TreeNode tn = (Objects.FBG_TreeNode)treev.Nodes[treevind1];
									tn.Nodes.Add(neutn2);
									// Only child nodes can be selected here, and only when eingTyp
									// is nonzero and AktiveEing equals aktEing.
									if ((pdef.AktiveEing == aktEing) && (eingTyp != 0))
									{
										treev.SelectedNode = neutn2;
									}
								}
							}
						}

					}
				}	// aktiviere_editing
			}
			treev.EndUpdate();
		}
		//--------------------------------------------------------
		private int SuchenNameInTN(TreeNodeCollection knote, string gesname)
		{
			// Searches only the given level, not its descendants; returns the first index with
			// matching Text, or -1.
			int tnind = -1;
			for (int i = 0; i < knote.Count; i++)
			{
				Objects.FBG_TreeNode tn = (Objects.FBG_TreeNode)knote[i];
				if (tn.Text == gesname)
				{
					tnind = i;
					break;
				}
			}
			return tnind;
		}
		//--------------------------------------------------------
		public int SchnellEingInAktuelleKnot(TreeView treev)
		{
			int ret = 0;
			if (treev.SelectedNode != null)
			{
				Objects.FBG_TreeNode tn = (Objects.FBG_TreeNode)treev.SelectedNode;
				ret = tn.Tn_SchnellEing;
			}
			return ret;
		}
		//--------------------------------------------------------
	} // ending class TreeViewElement
}  // ending namespace Dormebex.BeltaNo.NTreeView
