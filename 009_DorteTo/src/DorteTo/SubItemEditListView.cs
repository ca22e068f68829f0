using System;
using System.Drawing;
using System.Windows.Forms;

namespace DorteTo
{
	/// <summary>
	/// ListView whose sub-items can be edited in place: a click on a sub-item raises
	/// OnSubItemClick, a derived list opens an editor control over the cell with EditSubItem, and
	/// Enter or leaving the editor commits (Escape cancels) through OnSubItemEndEdit and the
	/// SubItemEndEdit event.
	/// </summary>
	public class SubItemEditListView : ListView
	{
		public class SubItemEventArgs : EventArgs
		{
			private ListViewItem _listItem;
			private ListViewItem.ListViewSubItem _listSubItem;

			public SubItemEventArgs(ListViewItem listItem, ListViewItem.ListViewSubItem listSubItem)
			{
				_listItem = listItem;
				_listSubItem = listSubItem;
			}

			public ListViewItem ListItem
			{
				get { return _listItem; }
			}

			public ListViewItem.ListViewSubItem ListSubItem
			{
				get { return _listSubItem; }
			}
		}

		public class SubItemEndEditEventArgs : SubItemEventArgs
		{
			private Control _editControl;
			private bool _commitChange;

			public SubItemEndEditEventArgs(ListViewItem listItem, ListViewItem.ListViewSubItem listSubItem, Control editControl, bool commitChange)
				: base(listItem, listSubItem)
			{
				_editControl = editControl;
				_commitChange = commitChange;
			}

			protected SubItemEndEditEventArgs(SubItemEndEditEventArgs e)
				: this(e.ListItem, e.ListSubItem, e.EditControl, e.CommitChange)
			{
			}

			public Control EditControl
			{
				get { return _editControl; }
			}

			public bool CommitChange
			{
				get { return _commitChange; }
			}
		}

		public delegate void SubItemEndEditHandler(object sender, SubItemEndEditEventArgs e);

		public event SubItemEndEditHandler SubItemEndEdit;

		private Control _editControl;
		private ListViewItem _editItem;
		private ListViewItem.ListViewSubItem _editSubItem;

		/// <summary>
		/// Places the editor over the cell of the sub-item, focuses it and keeps it until it is
		/// committed or cancelled. An edit still open is committed first.
		/// </summary>
		public void EditSubItem(ListViewItem item, ListViewItem.ListViewSubItem subItem, Control editControl)
		{
			EndEditSubItem(true);

			Rectangle bounds = subItem.Bounds;
			int index = item.SubItems.IndexOf(subItem);
			// The first sub-item reports the bounds of the whole row; its cell is the first column.
			if (index == 0 && Columns.Count > 0)
				bounds.Width = Columns[0].Width;

			_editControl = editControl;
			_editItem = item;
			_editSubItem = subItem;

			editControl.Bounds = bounds;
			editControl.KeyDown += new KeyEventHandler(editControl_KeyDown);
			editControl.Leave += new EventHandler(editControl_Leave);
			Controls.Add(editControl);
			editControl.Focus();
		}

		private void editControl_KeyDown(object sender, KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Return)
			{
				e.Handled = true;
				EndEditSubItem(true);
			}
			else if (e.KeyCode == Keys.Escape)
			{
				e.Handled = true;
				EndEditSubItem(false);
			}
		}

		private void editControl_Leave(object sender, EventArgs e)
		{
			EndEditSubItem(true);
		}

		/// <summary>
		/// Ends an open edit: the editor is removed and OnSubItemEndEdit reports whether its value
		/// is to be taken over.
		/// </summary>
		public void EndEditSubItem(bool commitChange)
		{
			Control editControl = _editControl;
			if (editControl == null)
				return;

			_editControl = null;
			editControl.KeyDown -= new KeyEventHandler(editControl_KeyDown);
			editControl.Leave -= new EventHandler(editControl_Leave);

			OnSubItemEndEdit(new SubItemEndEditEventArgs(_editItem, _editSubItem, editControl, commitChange));

			Controls.Remove(editControl);
			editControl.Dispose();
			_editItem = null;
			_editSubItem = null;
			Focus();
		}

		protected virtual void OnSubItemClick(SubItemEventArgs e)
		{
		}

		protected virtual void OnSubItemEndEdit(SubItemEndEditEventArgs e)
		{
			if (SubItemEndEdit != null)
				SubItemEndEdit(this, e);
		}

		/// <summary>
		/// A click on a cell of the selected row opens its editor.
		/// </summary>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);

			if (e.Button != MouseButtons.Left)
				return;

			ListViewHitTestInfo hit = HitTest(e.X, e.Y);
			if (hit.Item != null && hit.SubItem != null)
				OnSubItemClick(new SubItemEventArgs(hit.Item, hit.SubItem));
		}

		protected override void OnColumnWidthChanging(ColumnWidthChangingEventArgs e)
		{
			EndEditSubItem(true);
			base.OnColumnWidthChanging(e);
		}
	}
}
