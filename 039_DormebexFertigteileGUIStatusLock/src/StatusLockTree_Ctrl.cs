using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using System.Resources;
using System.Runtime.CompilerServices;

using Dormebex.Interfaces;

namespace Dormebex.FertigteileGUI.StatusLockHandlingGUI
{
  /// <summary>
  /// Summary description for StatusLockTree_Ctrl.
  /// </summary>
  /// 
  public class StatusLockTree_Ctrl : System.Windows.Forms.UserControl
  {
    private System.Windows.Forms.TreeView treeView1;

    /// <summary>
    /// Wenn der ausgewählte Eintrag im TreeView geändert wird,
    /// findet ein Callback mit diesem Delegaten statt
    /// </summary>
    public delegate void SelectedItemChangeDelegate( Object sender, StatusLockHandling_TreeItems item );

    private SelectedItemChangeDelegate SelectedItemChange_Event;

    /// <summary>
    /// Adding and removing handlers is serialized on this instance, so concurrent subscriptions do
    /// not lose each other's delegate combination.
    /// </summary>
    public event SelectedItemChangeDelegate SelectedItemChange
    {
      [MethodImpl(MethodImplOptions.Synchronized)]
      add    { SelectedItemChange_Event += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { SelectedItemChange_Event -= value; }
    }


    /// <summary>
    /// Proberty für das Tree-Ctrl
    /// </summary>
    public TreeView MyTreeView
    {
      get {
        return this.treeView1;
      }
    }

    public StatusLockTree_Ctrl()
    {
      // This call is required by the Windows.Forms Designer.
      InitializeComponent();
    }

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      base.Dispose( disposing );
    }


    #region Component Designer generated code
    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(StatusLockTree_Ctrl));
      this.treeView1 = new System.Windows.Forms.TreeView();
			this.SuspendLayout();
			// 
			// treeView1
			// 
			this.treeView1.AccessibleDescription = resources.GetString("treeView1.AccessibleDescription");
			this.treeView1.AccessibleName = resources.GetString("treeView1.AccessibleName");
			this.treeView1.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("treeView1.Anchor")));
			this.treeView1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("treeView1.BackgroundImage")));
			this.treeView1.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("treeView1.Dock")));
			this.treeView1.Enabled = ((bool)(resources.GetObject("treeView1.Enabled")));
			this.treeView1.Font = ((System.Drawing.Font)(resources.GetObject("treeView1.Font")));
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
			this.treeView1.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView1_AfterSelect);
			// 
			// StatusLockTree_Ctrl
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
			this.Name = "StatusLockTree_Ctrl";
			this.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
			this.Size = ((System.Drawing.Size)(resources.GetObject("$this.Size")));
			this.Load += new System.EventHandler(this.StatusLockTree_Ctrl_Load);
			this.ResumeLayout(false);

    }
    #endregion
		#region Delegates

    //
    // Event callback functions
    //

    /// <summary>
    /// Löst SelectedItemChange_Event der anliegenden Liste aus
    /// </summary>
    /// <param name="sender">event sender</param>
    /// <param name="e">event arguments</param>
    private void treeView1_AfterSelect(object sender, System.Windows.Forms.TreeViewEventArgs e)
    {
      // Der Tag des Nodes markiert den entsprechenden Eintrag des Dokuments.
      int entry = ( int ) e.Node.Tag;

      // User meldet, dass ein anderes Item selektiert wurde.
      if ( ( SelectedItemChange_Event != null ) && ( entry >= 0 ) && ( entry < 3 ) )
        SelectedItemChange_Event( this, ( StatusLockHandling_TreeItems ) entry );
    }

    private void StatusLockTree_Ctrl_Load(object sender, System.EventArgs e)
    {
      // BeginUpdate and EndUpdate bracket the rebuild so the tree repaints once, not once per
      // added node.
      treeView1.BeginUpdate();
      // Nodes are cleared first so that loading the control again does not duplicate the three
      // entries.
      treeView1.Nodes.Clear();
      WallTreeInit();
      Cursor.Current = Cursors.Default;

      treeView1.EndUpdate();
    }

#endregion
    /// <summary>
    /// Anzeige der Auswahlmöglichkeiten
    /// </summary>
    public void WallTreeInit()
    {
      // node für StatusLocking
      TreeNode node;

        // Each node's Tag holds its StatusLockHandling_TreeItems value. treeView1_AfterSelect
        // casts the Tag to int and only forwards values 0 to 2, so a fourth page needs its node
        // here and a wider range check there.
        node = new TreeNode( StatusLockHandlingDlg.STR_TABLE.GetString("TreeCtrl.Aendern") );
        node.Tag = StatusLockHandling_TreeItems.Aendern;
        treeView1.Nodes.Add( node );

        node = new TreeNode( StatusLockHandlingDlg.STR_TABLE.GetString("TreeCtrl.Abgleich") );
        node.Tag = StatusLockHandling_TreeItems.Abgleich;
        treeView1.Nodes.Add( node );

        node = new TreeNode( StatusLockHandlingDlg.STR_TABLE.GetString("TreeCtrl.Darstellung") );
        node.Tag = StatusLockHandling_TreeItems.Darstellung;
        treeView1.Nodes.Add( node );
    }

    #region External Properties
    /// <summary>
    /// wählt die nächsten Eintrag in der PG aus
    /// </summary>
    public void SelectNextPGItem()
    {
      TreeNode stn = MyTreeView.SelectedNode;
      if (stn == null)
        return;
      TreeNodeCollection tnc;
      if (stn.Parent == null)
        tnc = MyTreeView.Nodes;
      else
        tnc = stn.Parent.Nodes;
      SelectNextPGItem(tnc,stn);
      // If the recursive call selected nothing, for example because the current node is the last
      // top-level entry, selection wraps around to the first top-level node's first leaf.
      if (stn == MyTreeView.SelectedNode) // Nichts hat sich geändert
        SelectNewNode(MyTreeView.Nodes[0]);
    }

    /// <summary>
    /// markiert den auf den angegebenen Node folgenden Eintrag
    /// </summary>
    /// <param name="tnc"></param>
    /// <param name="stn"></param>
    private void SelectNextPGItem(TreeNodeCollection tnc,TreeNode stn)
    {
      for (int i = 0; i < tnc.Count; i++) {
        if (stn == tnc[i]) {
          // The last entry in its collection has no sibling to move to, so the search climbs to
          // the parent and selects the parent's next sibling. At the top level nothing is
          // selected, and the public overload handles the wrap-around.
          if (i == tnc.Count-1) { // Element ist nach dem letzten in der Liste
            if (stn.Parent != null) {
              TreeNodeCollection gnc;
              if (stn.Parent.Parent == null)
                gnc = MyTreeView.Nodes;
              else
                gnc = stn.Parent.Parent.Nodes;
              SelectNextPGItem(gnc,stn.Parent);
            }
            return;
          }
          // The loop does not stop here. Selecting the next node does not change tnc, and stn
          // matches only once, so the remaining iterations find nothing.
          SelectNewNode(tnc[i+1]);
        }
      }
    }

    /// <summary>
    /// markiert den angegebenen oder dessen erstes Kind
    /// </summary>
    /// <param name="newNode"></param>
    private void SelectNewNode(TreeNode newNode)
    {
      // Only leaves are selected. A node with children is expanded, and the search descends into
      // its first child until it reaches a leaf.
      if (newNode.Nodes.Count == 0) {
        MyTreeView.SelectedNode = newNode;
        return;
      }
      if (!newNode.IsExpanded) // Nodes werden automatisch eingeklappt, wenn man von ihnen weggeht!
        newNode.Expand();
      SelectNewNode(newNode.Nodes[0]);
    }
    #endregion
  }
}
