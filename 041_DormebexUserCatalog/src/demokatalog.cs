using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace Dormebex.UserCatalog
{
    /// <summary>
    /// The user catalogue dialog that the export (021's Work) drives: the catalogue tree from
    /// KatalogSerializer, the chosen entry's attributes and their definitions from DormerioAttributes.
    /// </summary>
    public class demokatalog : Form
    {
        private TreeView treeView1;
        private Button buttonOK;
        private Button buttonCancel;
        private KatalogSerializer katalog;
        private DormerioAttributes nemAttributes;
        private TreeNode selectedNode;

        public demokatalog()
        {
            InitializeComponent();
            katalog = new KatalogSerializer();
            katalog.DeserializeTreeView(treeView1);
            treeView1.ExpandAll();
            nemAttributes = new DormerioAttributes();
        }

        private void InitializeComponent()
        {
            treeView1 = new TreeView();
            buttonOK = new Button();
            buttonCancel = new Button();
            SuspendLayout();
            treeView1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            treeView1.HideSelection = false;
            treeView1.Location = new Point(12, 12);
            treeView1.Size = new Size(360, 300);
            treeView1.AfterSelect += new TreeViewEventHandler(treeView1_AfterSelect);
            buttonOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            buttonOK.DialogResult = DialogResult.OK;
            buttonOK.Enabled = false;
            buttonOK.Location = new Point(216, 324);
            buttonOK.Size = new Size(75, 25);
            buttonOK.Text = "OK";
            buttonCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            buttonCancel.DialogResult = DialogResult.Cancel;
            buttonCancel.Location = new Point(297, 324);
            buttonCancel.Size = new Size(75, 25);
            buttonCancel.Text = "Abbrechen";
            AcceptButton = buttonOK;
            CancelButton = buttonCancel;
            ClientSize = new Size(384, 361);
            Controls.Add(treeView1);
            Controls.Add(buttonOK);
            Controls.Add(buttonCancel);
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "Benutzerkatalog";
            ResumeLayout(false);
        }

        private void treeView1_AfterSelect(object sender, TreeViewEventArgs e)
        {
            selectedNode = e.Node;
            buttonOK.Enabled = e.Node != null;
        }

        /// <summary>The entry the user chose (kept here: the tree forgets it when the dialog closes).</summary>
        public TreeNode SelectedNode
        {
            get { return selectedNode; }
        }

        public SortedList getAttributes(TreeNode node)
        {
            return katalog.getAttributes(node);
        }

        public DormerioAttribute getNemAttributInformation(string name)
        {
            return nemAttributes.find(name);
        }
    }
}
