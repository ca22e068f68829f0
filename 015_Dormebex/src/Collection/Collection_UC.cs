using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

using Dormebex.Interfaces;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;

namespace Dormebex.Collection
{
	/// <summary>
	/// Dialog for editing a Collection_Data: on the left the list of entries with Add and Delete,
	/// on the right the frame with the properties of the selected entries. It edits the collection
	/// handed in itself; the caller hands in a copy and takes it over on OK.
	/// </summary>
	public class Collection_UC : System.Windows.Forms.Form
	{
		protected System.Windows.Forms.ListView listView1;
		protected System.Windows.Forms.Button buttonAdd;
		protected System.Windows.Forms.Button buttonDel;
		protected BaseDLG_Ctrl baseDLG_Ctrl1;
		protected Collection_Data collection_data;
		private System.Windows.Forms.Panel panelList;
		private string m_regPath = null;

		public Collection_UC(Collection_Data c_d)
		{
			collection_data = c_d;
			InitializeComponent();

			Text = collection_data.titleName;
			if (collection_data.regEndPartPath != String.Empty)
				m_regPath = NemAll_Reg.NSYST_GetResRegBaseStr() + "\\" + collection_data.regEndPartPath;
			if (collection_data.svgFileName != String.Empty)
			{
				string path = NemAll_FileAccess.GetETCPath() + collection_data.svgEndPartPath;
				baseDLG_Ctrl1.GrafikInitialisation(path + "\\" + collection_data.svgFileName, path, collection_data.stringTable);
			}
			else
			{
				baseDLG_Ctrl1.GrafikVisible = false;
			}

			foreach (object item in collection_data.collection)
				listView1.Items.Add(item.ToString());
			buttonDel.Enabled = false;
		}

		#region Vom Designer generierter Code
		private void InitializeComponent()
		{
			this.listView1 = new System.Windows.Forms.ListView();
			this.buttonAdd = new System.Windows.Forms.Button();
			this.buttonDel = new System.Windows.Forms.Button();
			this.baseDLG_Ctrl1 = new BaseDLG_Ctrl();
			this.panelList = new System.Windows.Forms.Panel();
			this.panelList.SuspendLayout();
			this.SuspendLayout();
			// 
			// listView1
			// 
			this.listView1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
				| System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.listView1.HideSelection = false;
			this.listView1.Location = new System.Drawing.Point(4, 4);
			this.listView1.Name = "listView1";
			this.listView1.Size = new System.Drawing.Size(152, 392);
			this.listView1.TabIndex = 0;
			this.listView1.View = System.Windows.Forms.View.List;
			this.listView1.SelectedIndexChanged += new System.EventHandler(this.listView1_SelectedIndexChanged);
			// 
			// buttonAdd
			// 
			this.buttonAdd.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.buttonAdd.Location = new System.Drawing.Point(4, 402);
			this.buttonAdd.Name = "buttonAdd";
			this.buttonAdd.Size = new System.Drawing.Size(74, 24);
			this.buttonAdd.TabIndex = 1;
			this.buttonAdd.Text = "+";
			this.buttonAdd.Click += new System.EventHandler(this.buttonAdd_Click);
			// 
			// buttonDel
			// 
			this.buttonDel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.buttonDel.Location = new System.Drawing.Point(82, 402);
			this.buttonDel.Name = "buttonDel";
			this.buttonDel.Size = new System.Drawing.Size(74, 24);
			this.buttonDel.TabIndex = 2;
			this.buttonDel.Text = "-";
			this.buttonDel.Click += new System.EventHandler(this.buttonDel_Click);
			// 
			// panelList
			// 
			this.panelList.Controls.Add(this.listView1);
			this.panelList.Controls.Add(this.buttonAdd);
			this.panelList.Controls.Add(this.buttonDel);
			this.panelList.Dock = System.Windows.Forms.DockStyle.Left;
			this.panelList.Name = "panelList";
			this.panelList.Size = new System.Drawing.Size(160, 430);
			// 
			// baseDLG_Ctrl1
			// 
			this.baseDLG_Ctrl1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.baseDLG_Ctrl1.FavoritVisible = false;
			this.baseDLG_Ctrl1.LabelVisible = false;
			this.baseDLG_Ctrl1.Name = "baseDLG_Ctrl1";
			this.baseDLG_Ctrl1.TreeVisible = false;
			this.baseDLG_Ctrl1.BaseDLG_OK_ButtonSelected += new BaseDLG_Ctrl.BaseDLG_OK_ButtonSelectedDelegate(this.baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected);
			this.baseDLG_Ctrl1.BaseDLG_Cancel_ButtonSelected += new BaseDLG_Ctrl.BaseDLG_Cancel_ButtonSelectedDelegate(this.baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected);
			this.baseDLG_Ctrl1.PGTab_Panel.PGSelectedtemValueChange += new BasePG_Ctrl.PropertyGridItemValueChange(this.PGTab_Panel_PGSelectedtemValueChange);
			// 
			// Collection_UC
			// 
			this.ClientSize = new System.Drawing.Size(560, 430);
			this.Controls.Add(this.baseDLG_Ctrl1);
			this.Controls.Add(this.panelList);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
			this.Name = "Collection_UC";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Load += new System.EventHandler(this.Collection_UC_Load);
			this.Closing += new System.ComponentModel.CancelEventHandler(this.Collection_UC_Closing);
			this.panelList.ResumeLayout(false);
			this.ResumeLayout(false);
		}
		#endregion

		private void Collection_UC_Load(object sender, EventArgs e)
		{
			if (m_regPath == null)
				return;
			RegistryKey key = Registry.CurrentUser.OpenSubKey(m_regPath);
			if (key != null)
			{
				Left = (int)key.GetValue("Left", Left);
				Top = (int)key.GetValue("Top", Top);
				Width = (int)key.GetValue("Width", Width);
				Height = (int)key.GetValue("Height", Height);
				baseDLG_Ctrl1.Loading(key);
			}
		}

		private void Collection_UC_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			if (m_regPath == null)
				return;
			RegistryKey key = Registry.CurrentUser.CreateSubKey(m_regPath);
			key.SetValue("Left", Left);
			key.SetValue("Top", Top);
			key.SetValue("Width", Width);
			key.SetValue("Height", Height);
			baseDLG_Ctrl1.Closing(key);
		}

		/// <summary>The selected entries stand together in the grid.</summary>
		protected virtual void listView1_SelectedIndexChanged(object sender, EventArgs e)
		{
			buttonDel.Enabled = listView1.SelectedIndices.Count > 0;
			if (listView1.SelectedIndices.Count == 0)
			{
				baseDLG_Ctrl1.SetDataClass(null, collection_data.stringTable);
				return;
			}
			PG_BaseClass[] selected = new PG_BaseClass[listView1.SelectedIndices.Count];
			for (int i = 0; i < selected.Length; i++)
				selected[i] = (PG_BaseClass)collection_data.collection[listView1.SelectedIndices[i]];
			CollectionDataClass cdc = new CollectionDataClass();
			cdc.PGClass = selected;
			cdc.FillPrivateArray();
			baseDLG_Ctrl1.SetDataClass(cdc, collection_data.stringTable);
		}

		/// <summary>Appends a new entry of the collection's type and selects it.</summary>
		protected virtual void buttonAdd_Click(object sender, EventArgs e)
		{
			PG_BaseClass item = (PG_BaseClass)Activator.CreateInstance(collection_data.type);
			collection_data.collection.Add(item);
			ListViewItem lvi = listView1.Items.Add(item.ToString());
			listView1.SelectedItems.Clear();
			lvi.Selected = true;
			lvi.Focused = true;
			listView1.Focus();
		}

		/// <summary>Deletes the selected entries from the collection and the list.</summary>
		protected virtual void buttonDel_Click(object sender, EventArgs e)
		{
			ArrayList indices = new ArrayList(listView1.SelectedIndices);
			indices.Sort();
			for (int i = indices.Count - 1; i >= 0; i--)
			{
				int index = (int)indices[i];
				collection_data.collection.RemoveAt(index);
				listView1.Items.RemoveAt(index);
			}
		}

		/// <summary>A value in the grid changed: update the names in the list.</summary>
		protected virtual void PGTab_Panel_PGSelectedtemValueChange(object sender, System.Windows.Forms.PropertyValueChangedEventArgs e)
		{
			foreach (int index in listView1.SelectedIndices)
				listView1.Items[index].Text = collection_data.collection[index].ToString();
		}

		private void baseDLG_Ctrl1_BaseDLG_OK_ButtonSelected(AllDataBaseClass _adc)
		{
			DialogResult = System.Windows.Forms.DialogResult.OK;
			Close();
		}

		private void baseDLG_Ctrl1_BaseDLG_Cancel_ButtonSelected()
		{
			DialogResult = System.Windows.Forms.DialogResult.Cancel;
			Close();
		}
	}
}
