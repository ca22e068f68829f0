using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Dormebex.BeltaNo.ListViewMenu;

namespace Dormebex.BeltaNo.KonverterBase
{
	/// <summary>
	/// Drop-down editor that lets the user pick an entry of an LViewMenu (a ListView with
	/// images). The value is the text of the chosen entry.
	/// </summary>
	public class ListViewMenu_Editor : UITypeEditor
	{
		private LViewMenu lvmenu;
		private IWindowsFormsEditorService edSvc;

		/// <summary>
		/// Sets the menu whose ListView opens in the drop-down.
		/// </summary>
		public void InitListViewMenu(LViewMenu lvm)
		{
			this.lvmenu = lvm;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return lvmenu != null ? UITypeEditorEditStyle.DropDown : UITypeEditorEditStyle.None;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (lvmenu == null || provider == null)
				return value;
			edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (edSvc == null)
				return value;

			ListView lv = lvmenu.ListViewFeld;
			if (lvmenu.LVbreite > 0 && lvmenu.LVhoehe > 0)
				lv.Size = new Size(lvmenu.LVbreite, lvmenu.LVhoehe);
			lv.MultiSelect = false;
			lv.SelectedItems.Clear();
			int ind = lvmenu.GetnLViewList(value as string);
			if (ind >= 0)
			{
				lv.Items[ind].Selected = true;
				lv.Items[ind].EnsureVisible();
			}

			lv.Click += new EventHandler(lv_Click);
			edSvc.DropDownControl(lv);
			lv.Click -= new EventHandler(lv_Click);

			if (lv.SelectedItems.Count > 0)
				value = lv.SelectedItems[0].Text;
			return value;
		}

		private void lv_Click(object sender, EventArgs e)
		{
			if (edSvc != null)
				edSvc.CloseDropDown();
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return lvmenu != null && lvmenu.ListViewFeld.SmallImageList != null;
		}

		/// <summary>
		/// Paints the small image of the entry whose text is the value.
		/// </summary>
		public override void PaintValue(PaintValueEventArgs e)
		{
			if (lvmenu == null || lvmenu.ListViewFeld.SmallImageList == null)
				return;
			int ind = lvmenu.GetnLViewList(e.Value as string);
			if (ind < 0)
				return;
			int img = lvmenu.ListViewFeld.Items[ind].ImageIndex;
			ImageList il = lvmenu.ListViewFeld.SmallImageList;
			if (img >= 0 && img < il.Images.Count)
				e.Graphics.DrawImage(il.Images[img], e.Bounds);
		}
	}
}
