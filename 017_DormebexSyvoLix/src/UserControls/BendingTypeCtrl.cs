using System;
using System.Drawing;
using System.Windows.Forms;

using Dormebex.SyvoLix.Converters;

namespace Dormebex.SyvoLix.UserControls
{
	/// <summary>
	/// List of the nine bending types with their pictures. The item index is the NmBwBiegeformTyp
	/// value; choosing an item raises SelectedViewItemChange.
	/// </summary>
	public class BendingTypeCtrl : System.Windows.Forms.UserControl
	{
		public delegate void SelectedViewItemChangeDelegate(object sender, int item_index);
		public event SelectedViewItemChangeDelegate SelectedViewItemChange;

		private ListView listView;
		private ImageList imageList;
		private int m_Selected_Item;
		private bool m_bSetting;

		public BendingTypeCtrl()
		{
			listView = new ListView();
			imageList = new ImageList();
			imageList.ImageSize = new Size(32, 32);
			imageList.ColorDepth = ColorDepth.Depth24Bit;
			listView.Dock = DockStyle.Fill;
			listView.View = View.LargeIcon;
			listView.MultiSelect = false;
			listView.HideSelection = false;
			listView.LargeImageList = imageList;
			for (int i = 0; i < 9; i++)
			{
				imageList.Images.Add(ResHelper.GetBendingType_Img(i));
				listView.Items.Add(new ListViewItem(NmBwBiegeformTypStr.GetName((Dormebex.Interfaces.NmBwBiegeformTyp)i), i));
			}
			listView.SelectedIndexChanged += new EventHandler(listView_SelectedIndexChanged);
			Controls.Add(listView);
			m_Selected_Item = 0;
		}

		/// <summary>
		/// Index of the chosen bending type; setting it selects the item without raising the
		/// event.
		/// </summary>
		public int Selected_Item
		{
			get { return m_Selected_Item; }
			set
			{
				m_Selected_Item = value;
				m_bSetting = true;
				// Item by item: before the list has its window, Mono's SelectedItems.Clear keeps the items selected.
				foreach (ListViewItem item in listView.Items)
					item.Selected = false;
				if (value >= 0 && value < listView.Items.Count)
				{
					listView.Items[value].Selected = true;
					listView.Items[value].Focused = true;
					listView.EnsureVisible(value);
				}
				m_bSetting = false;
			}
		}

		private void listView_SelectedIndexChanged(object sender, EventArgs e)
		{
			// Mono also reports the selection when the list gets its window: only a change is a choice.
			if (m_bSetting || listView.SelectedIndices.Count == 0 || listView.SelectedIndices[0] == m_Selected_Item)
				return;
			m_Selected_Item = listView.SelectedIndices[0];
			if (SelectedViewItemChange != null)
				SelectedViewItemChange(this, m_Selected_Item);
		}
	}
}
