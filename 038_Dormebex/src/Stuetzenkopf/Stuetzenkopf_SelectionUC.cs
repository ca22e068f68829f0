/*
 * A list control for choosing a column head variant (Kopf_kein, Kopf_1 or Kopf_2) inside a
 * Stuetzenkopf_UC parent form. The constructor loads the list items and the icon picture from an
 * ini file under the ETC folder. Initialize then selects the entry that matches the current Kopf,
 * and only afterwards subscribes to selection changes. On each later change, the handler swaps in
 * a new Kopf instance, draws its picture and hands the data object back through SetDataClass. Both
 * methods cast ParentForm directly, so the parent must be a Stuetzenkopf_UC.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.XPath;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.PropertyGridSetupObjects;
using Dormebex.ValleLia.TreeNode;
using Dormebex.DordaVik;
using Dormebex.DordaVik.UserControls;
using Microsoft.Win32;
using Dormebex.Interfaces;
namespace Dormebex.Stuetzenkopf
{
    public class Stuetzenkopf_SelectionUC : TreeListCtrl
    {
        private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// Layout is suspended while the configuration loads; ResumeLayout(false) skips an
        /// immediate layout pass.
        /// </summary>
        public Stuetzenkopf_SelectionUC()
        {
            InitializeComponent();
            base.SuspendLayout();
            this.LoadConfigPath_Stuetzenkopf();
            base.ResumeLayout(false);
        }

        public void Initialize()
        {
            // Throws InvalidCastException if the parent form is not a Stuetzenkopf_UC.
            Stuetzenkopf_UC pal = (Stuetzenkopf_UC)this.ParentForm;
            string etcPath = NemAll_FileAccess.GetETCPath();
            string temp = etcPath + pal.stuetzenkopf_data.svgEndPartPath;
            temp += pal.stuetzenkopf_data.svgFileName;
            Kopf k = pal.stuetzenkopf_data.Stuetzenkopf_adbc.Kopf;
            // Uses an exact type comparison, so a subclass of any Kopf type matches no branch and
            // nothing is selected. Indices 0 to 2 assume the ini lists the items in the order
            // kein, 1, 2.
            if (k.GetType() == typeof(Kopf_kein))
            {
                pal.stuetzenkopf_data.SelectedListItem = "ID_Stuetzenkopf_kein";
                this.lstViewItems.Items[0].Selected = true;
                pal.stuetzenkopf_data.SelectedListItemText = this.lstViewItems.Items[0].Text;
            }
            else if (k.GetType() == typeof(Kopf_1))
            {
                pal.stuetzenkopf_data.SelectedListItem = "ID_Stuetzenkopf_1";
                this.lstViewItems.Items[1].Selected = true;
                pal.stuetzenkopf_data.SelectedListItemText = this.lstViewItems.Items[1].Text;
            }
            else if (k.GetType() == typeof(Kopf_2))
            {
                pal.stuetzenkopf_data.SelectedListItem = "ID_Stuetzenkopf_2";
                this.lstViewItems.Items[2].Selected = true;
                pal.stuetzenkopf_data.SelectedListItemText = this.lstViewItems.Items[2].Text;
            }
            pal.SetDataClass(pal.stuetzenkopf_data.Stuetzenkopf_adbc);
            // Subscribing only after the programmatic selection keeps the handler from running for
            // it.
            this.lstViewItems.SelectedIndexChanged += new EventHandler(lstViewItems_SelectedIndexChanged);
        }
        public void LoadConfigPath_Stuetzenkopf()
        {
            // For example, the ini path becomes
            // <etc>Config.Net\Npmodelierer\KopfListViewItems.ini. The registry path is the
            // resource base plus NET_TreeListCtrl\Npmodelierer.
            this.ConfigPath = "Npmodelierer";
            string m_strResRegBase = NemAll_Reg.NSYST_GetResRegBaseStr();
            this.RegPath = m_strResRegBase + "\\NET_TreeListCtrl" + "\\" + this.ConfigPath;
            string etcPath = NemAll_FileAccess.GetETCPath();
            string tempPath = etcPath + "Config.Net" + "\\" + this.ConfigPath;
            this.GetListViewInitFile = tempPath + "\\" + "KopfListViewItems.ini";
            IniFile initFile = new IniFile(this.GetListViewInitFile);
            string iconFile = initFile.IniReadValueStr("ListViewItem", "ItemIcon_PictureFile");
            int iconStartItem = initFile.IniReadValueInt("ListViewItem", "ItemIcon_StartPoint");
            // Without an icon entry, no DrawDATPicture is set. Otherwise the file is looked up
            // directly under the ETC folder first. If it is absent there, the Npmodelierer config
            // folder is used without a further existence check.
            if (iconFile != string.Empty)
            {
                string iconPath = etcPath + iconFile;
                if (!System.IO.File.Exists(iconPath))
                    iconPath = tempPath + "\\" + iconFile;
                // ItemIcon_StartPoint becomes a flag: 1 gives true, and any other value, including
                // a missing 0, gives false.
                this.GetDrawDATPicture = new DrawDATPicture(iconPath, ((iconStartItem == 1) ? true : false));
            }
            // Loads the base control with the paths set above, so those assignments must come
            // first.
            this.TreeListCtrl_Load(null, (EventArgs)null);
        }

        private void lstViewItems_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            Stuetzenkopf_UC pal = (Stuetzenkopf_UC)this.ParentForm;
            // Selection changes that arrive before the parent reports Initialized are ignored.
            if (!pal.Initialized) return;
            string etcPath = NemAll_FileAccess.GetETCPath();
            string temp = etcPath + pal.stuetzenkopf_data.svgEndPartPath;
            temp += pal.stuetzenkopf_data.svgFileName;
            // A ListView also raises this event on deselection. With nothing selected, the ID
            // becomes empty, no branch matches and the current Kopf is kept, yet ReadLastState and
            // SetDataClass still run.
            if (this.lstViewItems.SelectedItems.Count > 0)
                pal.stuetzenkopf_data.SelectedListItem = ((ItemTagValues)this.lstViewItems.SelectedItems[0].Tag).m_strInternalName;
            else
                pal.stuetzenkopf_data.SelectedListItem = string.Empty;

            if (pal.stuetzenkopf_data.SelectedListItem == "ID_Stuetzenkopf_kein")
            {
                pal.stuetzenkopf_data.Stuetzenkopf_adbc.Kopf = new Kopf_kein();
                pal.stuetzenkopf_data.type = typeof(Kopf_kein);
                pal.BaseDLG_Ctrl1.ActiveGraphicControl.DrawPictureInGraphic("STUETZENKOPF_KEIN", "");
            }
            else if (pal.stuetzenkopf_data.SelectedListItem == "ID_Stuetzenkopf_1")
            {
                pal.stuetzenkopf_data.Stuetzenkopf_adbc.Kopf = new Kopf_1();
                pal.stuetzenkopf_data.type = typeof(Kopf_1);
                pal.BaseDLG_Ctrl1.ActiveGraphicControl.DrawPictureInGraphic("STUETZENKOPF_1", "");
            }
            else if (pal.stuetzenkopf_data.SelectedListItem == "ID_Stuetzenkopf_2")
            {
                pal.stuetzenkopf_data.Stuetzenkopf_adbc.Kopf = new Kopf_2();
                pal.stuetzenkopf_data.type = typeof(Kopf_2);
                pal.BaseDLG_Ctrl1.ActiveGraphicControl.DrawPictureInGraphic("STUETZENKOPF_2", "");
            }
            // Runs after whichever branch replaced Kopf, and also when none did.
            pal.stuetzenkopf_data.Stuetzenkopf_adbc.ReadLastState();
            pal.SetDataClass(pal.stuetzenkopf_data.Stuetzenkopf_adbc);
            if (this.lstViewItems.SelectedItems.Count > 0)
                pal.stuetzenkopf_data.SelectedListItemText = this.lstViewItems.SelectedItems[0].Text;
            else
                pal.stuetzenkopf_data.SelectedListItemText = string.Empty;
        }
        protected override void Dispose(bool disposing)
        {
            // Disposes designer components only on explicit disposal, then lets the base control
            // release its own resources.
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }
        #region Vom Windows Form-Designer generierter Code
        /// <summary>
        /// Erforderliche Methode fr die Designeruntersttzung.
        /// Der Inhalt der Methode darf nicht mit dem Code-Editor gendert werden.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.pnlTreeCtrl.Visible = false;
            this.pnlTreeCtrl.Size = new System.Drawing.Size(298, 494);
            this.treeViewType.Visible = false;
            this.lstViewItems.SuspendLayout();
            this.lstViewItems.Size = new System.Drawing.Size(298, 494);
            this.lstViewItems.Anchor = (AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right);
            this.lstViewItems.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lstViewItems.ResumeLayout(false);
            this.ResumeLayout(false);
        }
        #endregion
    }
}
