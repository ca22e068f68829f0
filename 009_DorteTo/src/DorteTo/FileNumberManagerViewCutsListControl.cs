/*
 * Lists view and cut rows, each with its own file-number range, on top of the file-number list
 * control. Alongside the ListView Items, the control keeps two typed collections, one per row
 * type, which InsertItem and RemoveItemAt keep in step with Items. The default range for a new row
 * and the Maximal properties are computed only from these collections. Rows are drawn by hand: the
 * background depends on the enabled and selected state, and the two number columns are left blank
 * while HideFileNumbers is set.
 */
using System;
using System.Collections.Generic;
using Ptr = System.Int32;
using System.Windows.Forms;
using System.Drawing;

namespace DorteTo {
	public class FileNumberManagerViewCutsListControl : DorteTo.FileNumberManagerListControl {
		public static Ptr ViewItemDefaultBeginFileNumber = 200;
		public static Ptr ViewItemDefaultFilesCount = 9;
		public static Ptr CutItemDefaultBeginFileNumber = 300;
		public static Ptr CutItemDefaultFilesCount = 9;

		/// <summary>
		/// Tags a row as a view or a cut; the type is set in the constructor and has no setter.
		/// </summary>
		public class FileNumberManagerViewsCutsListViewItem : DorteTo.FileNumberManagerListControl.FileNumberManagerListViewItem {
			private ItemTypeV _itemType;

			public FileNumberManagerViewsCutsListViewItem(ItemTypeV Type, string PlaneName,
				 string UserName, int StartFileNumber, int EndFileNumber)
                                : base(PlaneName, UserName, StartFileNumber, EndFileNumber) {
				_itemType = Type;
			}

			public enum ItemTypeV {
				ItemTypeView = 0,
				ItemTypeCut = 1
			}

			public ItemTypeV Type {
				get {
					return _itemType;
				}
			}
		}

		/// <summary>
		/// Typed wrapper over CollectionBase whose indexer casts each stored entry back to the
		/// view/cut row type.
		/// </summary>
		public class FileNumberManagerViewsCutsListViewItemCollection : System.Collections.CollectionBase {
			public FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem this[int index] {
				get {
					return GetItem(index);
				}
				set {
					SetItem(index, value);
				}
			}

			private FileNumberManagerViewsCutsListViewItem GetItem(int index) {
				return (FileNumberManagerViewsCutsListViewItem)List[index];
			}

			private void SetItem(int index, FileNumberManagerViewsCutsListViewItem value) {
				List[index] = value;
			}

			public int Add(FileNumberManagerViewsCutsListViewItem value) {
				return List.Add(value);
			}

			public void Insert(int index, FileNumberManagerViewsCutsListViewItem value) {
				List.Insert(index, value);
			}

			public void Remove(FileNumberManagerViewsCutsListViewItem value) {
				List.Remove(value);
			}

			public int IndexOf(FileNumberManagerViewsCutsListViewItem value) {
				return List.IndexOf(value);
			}

			public bool Contains(FileNumberManagerViewsCutsListViewItem value) {
				return List.Contains(value);
			}
		}
		private System.ComponentModel.Container components = null;
		private string _itemTextView;
		private string _itemTextCut;
		// ListView
		FileNumberManagerViewsCutsListViewItemCollection _itemsViews;
		/// <summary>
		/// Both collections hold references to rows that are also in Items, and each row is added
		/// to the collection matching its Type.
		/// </summary>
		FileNumberManagerViewsCutsListViewItemCollection _itemsCuts;

		public FileNumberManagerViewCutsListControl() {
			_itemsViews = new FileNumberManagerViewsCutsListViewItemCollection();
			_itemsCuts = new FileNumberManagerViewsCutsListViewItemCollection();

			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			if (DesignMode == true)
				return;
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing) {

			if (disposing) {
				try {
					if (components != null) {
						components.Dispose();
					}
				} finally {
					base.Dispose(disposing);
				}
			} else {
				base.Dispose(disposing);
			}
		}

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			this.OwnerDraw = true;
			this.DoubleBuffered = true;
		}
		#endregion
		/// <summary>
		/// A disabled control gets a light fill for the whole row, a selected row gets a highlight
		/// inset by one pixel plus a focus rectangle, and any other row gets the window colour;
		/// DrawDefault is false, so the cell contents come from OnDrawSubItem.
		/// </summary>
		protected override void OnDrawItem(DrawListViewItemEventArgs e) {
			if (this.Enabled == false) {
				Rectangle rcBounds = e.Bounds;
				e.Graphics.FillRectangle(SystemBrushes.ControlLight, rcBounds);
			} else {
				if ((e.State & ListViewItemStates.Selected) != 0) {
					e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds.Left + 1, e.Bounds.Top + 1, e.Bounds.Width - 2, e.Bounds.Height - 2);
					e.DrawFocusRectangle();
				} else {
					Rectangle rcBg = e.Bounds;
					e.Graphics.FillRectangle(SystemBrushes.Window, rcBg);
				}
			}
			e.DrawDefault = false;
			base.OnDrawItem(e);
		}
		/// <summary>
		/// With HideFileNumbers set, the two number columns draw nothing over the background laid
		/// down in OnDrawItem, so their values vanish; all other cells use default drawing.
		/// </summary>
		protected override void OnDrawSubItem(DrawListViewSubItemEventArgs e) {
			if (this.HideFileNumbers == true) {
				if (e.ColumnIndex == columnHeaderBeginFileNr.Index ||
					 e.ColumnIndex == columnHeaderEndFileNr.Index) {
					e.DrawDefault = false;
				} else {
					e.DrawDefault = true;
				}
			} else {
				e.DrawDefault = true;
			}
			base.OnDrawSubItem(e);
		}
		protected override void OnDrawColumnHeader(DrawListViewColumnHeaderEventArgs e) {
			// With OwnerDraw on, this lets the system draw the column headers.
			e.DrawDefault = true;
			base.OnDrawColumnHeader(e);
		}
		protected override void OnMouseMove(MouseEventArgs e) {
			base.OnMouseMove(e);
		}

		private void InitializeControl() {
		}

		// FileNumberManagerViewCutsListControl
		public FileNumberManagerViewsCutsListViewItem InsertItem(Ptr index, FileNumberManagerViewsCutsListViewItem item) {
			// The row is inserted into Items at the given index and then appended to its typed
			// collection, so that collection keeps insertion order, not display order.
			Items.Insert(index, item);

			switch (item.Type) {
				case FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeView:
					ViewsItems.Add(item);
					break;
				case FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeCut:
					CutsItems.Add(item);
					break;
			}

			return item;
		}
		public void RemoveItemAt(Ptr index) {
			// The as-cast yields null for rows of any other type, and such rows skip the typed
			// collections.
			FileNumberManagerViewsCutsListViewItem item = Items[index] as FileNumberManagerViewsCutsListViewItem;
			if (item != null) {
				switch (item.Type) {
					case FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeView:
						ViewsItems.Remove(item);
					break;
					case FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeCut:
						CutsItems.Remove(item);
					break;
				}
			}

			Items.Remove(item);
		}

		public FileNumberManagerViewsCutsListViewItem NewCutItem(Ptr index, string PlaneName, string UserName) {
			int defaultBeginFileNumber = -1;
			// Starting at -1 marks an empty set of cuts. With cuts ending at 309 and 320, the new
			// cut begins at 321 and ends at 330, so gaps below the highest end are never refilled.
			foreach (FileNumberManagerViewsCutsListViewItem item in CutsItems)
				defaultBeginFileNumber = Math.Max(defaultBeginFileNumber, item.EndFileNumber);

			// no existing files so far
			if (defaultBeginFileNumber == -1)
				defaultBeginFileNumber = 300;
			else
				defaultBeginFileNumber = defaultBeginFileNumber + 1;

			// The end is begin + 9, so a default range spans ten numbers.
			return InsertItem(index, new FileNumberManagerViewsCutsListViewItem(
				 FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeCut,
				 PlaneName,
				 UserName,
				 defaultBeginFileNumber,
				 defaultBeginFileNumber + 9));
		}
		public FileNumberManagerViewsCutsListViewItem NewViewItem(Ptr index, string PlaneName, string UserName) {
			int defaultBeginFileNumber = -1;
			// Same scheme as NewCutItem, with 200 as the start when there are no views: views
			// ending at 209 and 215 give a new view 216–225.
			foreach (FileNumberManagerViewsCutsListViewItem item in ViewsItems)
				defaultBeginFileNumber = Math.Max(defaultBeginFileNumber, item.EndFileNumber);

			// no existing files so far
			if (defaultBeginFileNumber == -1)
				defaultBeginFileNumber = 200;
			else
				defaultBeginFileNumber = defaultBeginFileNumber + 1;

			return InsertItem(index, new FileNumberManagerViewsCutsListViewItem(
				 FileNumberManagerViewCutsListControl.FileNumberManagerViewsCutsListViewItem.ItemTypeV.ItemTypeView,
				 PlaneName,
				 UserName,
				 defaultBeginFileNumber,
				 defaultBeginFileNumber + 9));
		}

		public FileNumberManagerViewsCutsListViewItemCollection CutsItems {
			get {
				return _itemsCuts;
			}
		}

		public FileNumberManagerViewsCutsListViewItemCollection ViewsItems {
			get {
				return _itemsViews;
			}
		}
		public Ptr MaximalViewFileNumber {
			get {
				// Returns -1 when there are no views.
				Ptr res = -1;

				foreach (FileNumberManagerViewsCutsListViewItem item in ViewsItems)
					res = Math.Max(res, item.EndFileNumber);

				return res;
			}
		}
		public Ptr MaximalCutFileNumber {
			get {
				// Returns -1 when there are no cuts.
				Ptr res = -1;

				foreach (FileNumberManagerViewsCutsListViewItem item in CutsItems)
					res = Math.Max(res, item.EndFileNumber);

				return res;
			}
		}
		public Ptr MaximalFileNumber {
			get {
				// Returns -1 only when there are neither views nor cuts.
				return Math.Max(MaximalViewFileNumber, MaximalCutFileNumber);
			}
		}

	}
}
