/*
 * Shows a selection dialog built around a TreeListCtrl that fills the form. The dialog closes with
 * a DialogResult through OK, Cancel, Escape or the control's CloseUC_and_StartNext event. On load
 * it restores its position and size from a current-user registry key named after the config path.
 * It then loads that configuration into the control and preselects the item whose internal name
 * was passed in. On closing it writes its geometry back and calls TreeListCtrl_Destroy. Callers
 * read the chosen item's internal name through GetListViewSelectedItem.
 */
using System;
using System.Drawing;
using System.Text;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;

namespace Dormebex.DordaVik.UserControls
{
	using Dormebex.Interfaces;
    using Dormebex.DordaVik.StringTables;

	public class TreeListForm : System.Windows.Forms.Form
	{
		private TreeListCtrl treeListCtrl1;
		
		/// <summary> 
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;
	
		/// <summary>
		/// Serves both as the registry subkey suffix and as the argument to LoadConfigPath; with
		/// the parameterless constructor it stays empty, so the key ends in "\NET_TreeListCtrl\".
		/// </summary>
		private string   m_strConfigPath   = string.Empty; 
		/// <summary>
		/// Internal name to preselect on load; null or empty skips preselection.
		/// </summary>
		private string   m_strInternalName = string.Empty;

		public TreeListForm()
		{
            InitializeComponent();
            this.Text = HelpStringTbl.DordaVik_StrTable.GetString("AuswahlDialog.Title");

			treeListCtrl1.btnOK.Visible     = true;
			treeListCtrl1.btnCancel.Visible = true;
			treeListCtrl1.btnOK.Click      += new System.EventHandler(this.btnOK_Click);
			treeListCtrl1.btnCancel.Click  += new System.EventHandler(this.btnCancel_Click);
			treeListCtrl1.CloseUC_and_StartNext += new TreeListCtrl.OnlstViewItems_DoubleClick(treeListCtrl1_CloseUC_and_StartNext);
		}

		public TreeListForm(string strConfigPath, string strInternalName)
		{
            InitializeComponent();
            this.Text = HelpStringTbl.DordaVik_StrTable.GetString("AuswahlDialog.Title");

			treeListCtrl1.btnOK.Visible     = true;
			treeListCtrl1.btnCancel.Visible = true;
			treeListCtrl1.btnOK.Click      += new System.EventHandler(this.btnOK_Click);
			treeListCtrl1.btnCancel.Click  += new System.EventHandler(this.btnCancel_Click);
			treeListCtrl1.CloseUC_and_StartNext += new TreeListCtrl.OnlstViewItems_DoubleClick(treeListCtrl1_CloseUC_and_StartNext);

			this.m_strConfigPath = strConfigPath;
			this.m_strInternalName = strInternalName;
		}

		public string GetListViewSelectedItem()
		{
			string m_strSelectedItem = string.Empty;
			if (treeListCtrl1.lstViewItems.SelectedItems.Count > 0)
			{
				// Only the first selected item counts, and its Tag must be an ItemTagValues or the
				// cast throws; with no selection the result is an empty string.
				m_strSelectedItem = ((ItemTagValues) treeListCtrl1.lstViewItems.SelectedItems[0].Tag).m_strInternalName;
			}
			return m_strSelectedItem;
		}


		/// <summary> 
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

		#region Vom Windows Form-Designer generierter Code
		/// <summary>
		/// Erforderliche Methode für die Designerunterstützung.
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
		/// </summary>
		
		private void InitializeComponent()
		{
            treeListCtrl1 = new TreeListCtrl();
            this.SuspendLayout();
            // 
            // treeListCtrl1
            // 
            treeListCtrl1.ConfigPath = "";
            treeListCtrl1.Dock = System.Windows.Forms.DockStyle.Fill;
            treeListCtrl1.GetDrawDATPicture = null;
            treeListCtrl1.GetListViewInitFile = "";
            treeListCtrl1.Location = new System.Drawing.Point(0, 0);
            treeListCtrl1.Name = "treeListCtrl1";
            treeListCtrl1.RegPath = "";
            treeListCtrl1.Size = new System.Drawing.Size(360, 474);
            treeListCtrl1.TabIndex = 0;
            // 
            // TreeListForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(360, 474);
            this.ControlBox = false;
            this.Controls.Add(this.treeListCtrl1);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "TreeListForm";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "TreeListForm";
            this.Closing += new System.ComponentModel.CancelEventHandler(this.TreeListForm_Closing);
            this.Load += new System.EventHandler(this.TreeListForm_Load);
            this.ResumeLayout(false);

        }
		#endregion

		private void TreeListForm_Load(object sender, System.EventArgs e)
		{

			string strRegPath = Dormebex.Interfaces.NemAll_Reg.NSYST_GetResRegBaseStr();
            strRegPath = strRegPath + @"\NET_TreeListCtrl\" + this.m_strConfigPath;

            // OpenSubKey returns null when the key does not exist yet, such as before the first
            // close, so the designer size and CenterParent position stay in effect. The int casts
            // expect the values written by TreeListForm_Closing.
            Microsoft.Win32.RegistryKey rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strRegPath);
            if (rk != null)
			{
				this.Left   = (int) rk.GetValue("Left", this.Left);
				this.Top    = (int) rk.GetValue("Top",  this.Top);
				this.Height	= (int) rk.GetValue("Height", this.Height);
				this.Width	= (int) rk.GetValue("Width",  this.Width);
			}

			// Must run before the preselection loop, which needs the list view to be filled.
			treeListCtrl1.LoadConfigPath(this.m_strConfigPath);

			if (this.m_strInternalName != null && this.m_strInternalName != string.Empty)
			{
				for (int i = 0; i < treeListCtrl1.lstViewItems.Items.Count; i++)
				{
					// Uses a culture-sensitive CompareTo; the first matching item wins, and the
					// loop stops there.
					if (((ItemTagValues) treeListCtrl1.lstViewItems.Items[i].Tag).m_strInternalName.CompareTo(this.m_strInternalName) == 0)
					{
						treeListCtrl1.lstViewItems.SelectedItems.Clear();
						treeListCtrl1.lstViewItems.Items[i].Selected = true;
						treeListCtrl1.lstViewItems.EnsureVisible(i);
						break;
					}
				}
			}
		}

		private void TreeListForm_Closing(object sender, CancelEventArgs e)
		{

			string strRegPath = Dormebex.Interfaces.NemAll_Reg.NSYST_GetResRegBaseStr();
            strRegPath = strRegPath + @"\NET_TreeListCtrl\" + this.m_strConfigPath;

            // CreateSubKey opens the key for writing, creating it if missing, so the values are
            // stored on every close.
            Microsoft.Win32.RegistryKey rk = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strRegPath);
			rk.SetValue("Left",   this.Left);
			rk.SetValue("Top",    this.Top);
			rk.SetValue("Height", this.Height);
			rk.SetValue("Width",  this.Width);	
			
			// Runs on every close, whether by OK, Cancel or Escape.
			treeListCtrl1.TreeListCtrl_Destroy();
		}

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

		/// <summary>
		/// Catches Escape before the child controls see it and treats it exactly like Cancel.
		/// </summary>
		protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
		{
			if(keyData == Keys.Escape)
			{
				btnCancel_Click(this, new EventArgs());
				return true;
			}

			return base.ProcessCmdKey(ref msg, keyData);
		}

		/// <summary>
		/// A double-click in the control accepts the dialog as OK; the passed text is ignored, and
		/// callers read the selection from the list view instead.
		/// </summary>
		private void treeListCtrl1_CloseUC_and_StartNext(string selectedItemInternalText)
		{
			btnOK_Click(this, new EventArgs());
		}
	}
}
