/*
 * Provides an owner-drawn, checkbox list of structure items: site, construction and building
 * entries (the "system items") followed by floor entries, each carrying a file-number range.
 * AddItem and InsertItem keep system items grouped ahead of floors and keep _countOfSystemItems in
 * step with the list. OnDrawItem uses that count to draw a separator under the last system item.
 * OnItemCheck and OnSubItemClick use each item's Disabled, DisabledCheckBox and Checked flags to
 * block check changes and sub-item clicks. SortItems reorders the list once through a comparer
 * built from a SortType.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using AlveMex;

namespace DorteTo
{
    public class FileNumberManagerStructureListControl : FileNumberManagerListControl
    {
        public static int SystemItemDefaultBeginFileNumber;
        public static int SystemItemDefaultFilesCount;

        public static int FloorItemDefaultBeginFileNumber;
        public static int FloorItemDefaultFilesCount;

        public static string DisabledSystemItemFileNumberText;

        private Container components;

        /// <summary>
        /// Number of non-floor items in Items, kept only by InsertItem and RemoveItemAt; items
        /// added to Items directly are not counted, which shifts the separator drawn in OnDrawItem.
        /// </summary>
        protected int _countOfSystemItems;

        /// <summary>
        /// Sets the defaults once, before the type is first used: system items begin at file number
        /// 1 with 9 files, and floor items begin at 50 with 9 files.
        /// </summary>
        static FileNumberManagerStructureListControl()
        {
            FileNumberManagerStructureListControl.FloorItemDefaultFilesCount = 9;
            FileNumberManagerStructureListControl.FloorItemDefaultBeginFileNumber = 50;
            FileNumberManagerStructureListControl.SystemItemDefaultFilesCount = 9;
            FileNumberManagerStructureListControl.SystemItemDefaultBeginFileNumber = 1;
            FileNumberManagerStructureListControl.DisabledSystemItemFileNumberText = "---";
        }

        public FileNumberManagerStructureListControl()
        {
            this._countOfSystemItems = 0;

            // If setup throws, the control is disposed before the exception is rethrown, so a
            // half-built control does not keep its handle.
            try
            {
                this.InitializeComponent();
            }
            catch
            {
                base.Dispose(true);
                throw;
            }
        }

        private void InitializeComponent()
        {
            this.OwnerDraw = true;
            this.DoubleBuffered = true;
            this.CheckBoxes = true;
        }

        /// <summary>
        /// Paints only the row background and the separator, then lets base.OnDrawItem raise the
        /// DrawItem event; with DrawDefault false, the list view draws none of the row content
        /// itself.
        /// </summary>
        protected override void OnDrawItem(DrawListViewItemEventArgs e)
        {
            Rectangle rectangle;
            Rectangle bounds;
            // A disabled control wins over selection: every row gets the light control colour,
            // whether or not it is selected.
            if (!Enabled)
            {
                rectangle = e.Bounds;
                e.Graphics.FillRectangle(SystemBrushes.ControlLight, rectangle);
            }
            else if (e.Item.Selected)
            {
                // The highlight is inset by one pixel on each side, so a 100x18 row is filled as
                // 98x16 starting at (Left+1, Top+1), leaving room for the focus rectangle.
                e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds.Left + 1, e.Bounds.Top + 1, e.Bounds.Width - 2, e.Bounds.Height - 2);
                e.DrawFocusRectangle();
            }
            else
            {
                bounds = e.Bounds;
                e.Graphics.FillRectangle(SystemBrushes.Window, bounds);
            }

            // The separator goes under the row at index count-1, the last system item. For
            // example, with 3 system items it sits under row 2; with none it is skipped.
            if (_countOfSystemItems > 0 && e.Item.Index == _countOfSystemItems - 1)
            {
                bounds = e.Bounds;
                // Rows 30 pixels wide or narrower get no line, since the line runs from Left+20 to
                // Right-2 and would be nearly empty or reversed.
                if (bounds.Width > 30)
                {
                    using (Pen pen = new Pen(SystemColors.ButtonShadow))
                    {
                        Rectangle rectangle1 = e.Bounds;
                        Rectangle rectangle2 = e.Bounds;
                        Rectangle rectangle3 = e.Bounds;
                        Rectangle rectangle4 = e.Bounds;
                        e.Graphics.DrawLine(pen, rectangle4.Left + 20, rectangle3.Bottom - 2, rectangle2.Right - 2, rectangle1.Bottom - 2);
                    }
                }
            }

            e.DrawDefault = false;

            base.OnDrawItem(e);
        }

        protected override void OnDrawColumnHeader(DrawListViewColumnHeaderEventArgs e)
        {
            // Column headers keep the standard system look; only rows are custom painted.
            e.DrawDefault = true;

            base.OnDrawColumnHeader(e);
        }

        /// <summary>
        /// Setting NewValue back to CurrentValue cancels the toggle before base handlers see it, so
        /// items with a disabled checkbox (or disabled items) keep their state.
        /// </summary>
        protected override void OnItemCheck(ItemCheckEventArgs ice)
        {
            FileNumberManagerStructureListViewItem item = Items[ice.Index] as FileNumberManagerStructureListViewItem;
            if (item != null)
            {
                if (item.DisabledCheckBox)
                {
                    ice.NewValue = ice.CurrentValue;
                }
            }

            base.OnItemCheck(ice);
        }

        /// <summary>
        /// The click is forwarded to base only for structure items that currently carry file
        /// numbers, that is, enabled and checked. Clicks on any other item are dropped.
        /// </summary>
        protected override void OnSubItemClick(SubItemEditListView.SubItemEventArgs e)
        {
            FileNumberManagerStructureListViewItem item = e.ListItem as FileNumberManagerStructureListViewItem;
            if (item != null)
            {
                if (item.WithFilesNumbers)
                {
                    base.OnSubItemClick(e);
                }
            }
        }

        /// <summary>
        /// Highest EndFileNumber among enabled, checked items, or -1 when there are none. The
        /// foreach casts every item to the structure item type.
        /// </summary>
        public int MaximalFileNumber
        {
            get
            {
                int max = -1;
                foreach (FileNumberManagerStructureListViewItem item in this.Items)
                {
                    if (item.WithFilesNumbers)
                    {
                        max = Math.Max(max, item.EndFileNumber);
                    }
                }
                return max;
            }
        }

        /// <summary>
        /// System items are inserted right after the existing system items, and floors are appended
        /// at the end. For example, with 2 system items and 3 floors, a new building goes to index
        /// 2 and gets NaturalSortIndex 5.
        /// </summary>
        public FileNumberManagerStructureListViewItem AddItem(FileNumberManagerStructureListViewItem item)
        {
            // Item types outside the four cases keep index 0, which is the head of the list.
            int insertIndex = 0;
            FileNumberManagerStructureListViewItemCollection systemItems = new FileNumberManagerStructureListViewItemCollection();
            this.GetSystemItems(systemItems);

            switch (item.Type)
            {
                case FileNumberManagerStructureListViewItem.ItemType.ItemTypeSite:
                case FileNumberManagerStructureListViewItem.ItemType.ItemTypeConstruction:
                case FileNumberManagerStructureListViewItem.ItemType.ItemTypeBuilding:
                    insertIndex = systemItems.Count;  // ganz am Schluß der Systemitems
                    break;

                case FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor:
                    insertIndex = this.Items.Count;   // am ende der Geschossliste
                    break;
            }

            // Taken from the item count before the insert, so items are numbered in the order they
            // were added.
            item.NaturalSortIndex = this.Items.Count;

            return this.InsertItem(insertIndex, item);
        }

        /// <summary>
        /// The caller chooses the index, so the rule that system items come before floors holds
        /// only if index is chosen the way AddItem chooses it.
        /// </summary>
        public FileNumberManagerStructureListViewItem InsertItem(int index, FileNumberManagerStructureListViewItem item)
        {
            if (item.Type != FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor)
                ++this._countOfSystemItems;

            this.Items.Insert(index, item);

            return item;
        }

        /// <summary>
        /// Reads the item before removing it so the system-item count can be decremented for
        /// non-floor items.
        /// </summary>
        public void RemoveItemAt(int index)
        {
            FileNumberManagerStructureListViewItem item = this.Items[index] as FileNumberManagerStructureListViewItem;
            if (item.Type != FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor)
                --this._countOfSystemItems;

            this.Items.RemoveAt(index);
        }

        /// <summary>
        /// Appends to the caller's collection without clearing it, in list order.
        /// </summary>
        public void GetSystemItems(FileNumberManagerStructureListViewItemCollection systemItems)
        {
            foreach (FileNumberManagerStructureListViewItem item in this.Items)
            {
                if (item.Type != FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor)
                {
                    systemItems.Add(item);
                }
            }
        }

        /// <summary>
        /// Same as GetSystemItems but for floor items, also appending without clearing.
        /// </summary>
        public void GetFloorItems(FileNumberManagerStructureListViewItemCollection floorItems)
        {
            foreach (FileNumberManagerStructureListViewItem item in this.Items)
            {
                if (item.Type == FileNumberManagerStructureListViewItem.ItemType.ItemTypeFloor)
                {
                    floorItems.Add(item);
                }
            }
        }

        /// <summary>
        /// Assigning ListViewItemSorter makes the list view sort immediately with the comparer.
        /// Resetting it to null then stops later inserts from being auto-sorted, so AddItem's
        /// chosen positions stand.
        /// </summary>
        public void SortItems(SortType sortType)
        {
            this.ListViewItemSorter = new FileNumberManagerStructureListComparer(sortType);

            this.ListViewItemSorter = null;
        }

        /// <summary>
        /// Releases the components container on explicit disposal; the finally block ensures base
        /// cleanup runs even if that throws.
        /// </summary>
        protected override void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                try
                {
                    if (components != null)
                    {
                        components.Dispose();
                    }
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
                base.Dispose(false);
        }

        /// <summary>
        /// List row for one structure element. It holds its type, enable flags, the associated
        /// plane pair and two sort keys.
        /// </summary>
        public class FileNumberManagerStructureListViewItem : FileNumberManagerListControl.FileNumberManagerListViewItem
        {
            public enum ItemType
            {
                ItemTypeSite = 0,
                ItemTypeConstruction = 1,
                ItemTypeBuilding = 2,
                ItemTypeFloor = 3
            }

            private ItemType _itemType;
            private bool _disabled;
            private bool _disabledCheckBox;
            private CN_PlanePair _associatedPlanePair;
            /// <summary>
            /// The floor-based sort key, set once in the constructor.
            /// </summary>
            protected int _floorBasedSortIndex;
            private int _naturalSortIndex;

            public FileNumberManagerStructureListViewItem(ItemType Type, string PlaneName, string UserName, int StartFileNumber, int EndFileNumber, CN_PlanePair associatedPlanePair) : base(PlaneName, UserName, StartFileNumber, EndFileNumber)
            {
                this._itemType = Type;
                this._disabled = false;
                this._disabledCheckBox = false;
                this._associatedPlanePair = associatedPlanePair;
                this._floorBasedSortIndex = 0;

                // System types get keys just below Int32.MaxValue: building below construction
                // below site. By this key they rank above floors with smaller indexes. A floor
                // without a plane pair keeps key 0.
                switch (Type)
                {
                    case ItemType.ItemTypeSite: this._floorBasedSortIndex = Int32.MaxValue - 1; break;
                    case ItemType.ItemTypeConstruction: this._floorBasedSortIndex = Int32.MaxValue - 2; break;
                    case ItemType.ItemTypeBuilding: this._floorBasedSortIndex = Int32.MaxValue - 3; break;
                    case ItemType.ItemTypeFloor:
                        if (associatedPlanePair != null)
                            this._floorBasedSortIndex = associatedPlanePair.FloorIndex;
                        break;
                }

                // New items start checked, so they carry file numbers unless disabled.
                this.Checked = true;
            }

            public ItemType Type
            {
                get { return this._itemType; }
            }

            public bool Disabled
            {
                [return: MarshalAs(UnmanagedType.U1)]
                get { return this._disabled; }
                [param: MarshalAs(UnmanagedType.U1)]
                set { this._disabled = value; }
            }

            public bool DisabledCheckBox
            {
                [return: MarshalAs(UnmanagedType.U1)]
                get { return this._disabledCheckBox || this._disabled; }
                [param: MarshalAs(UnmanagedType.U1)]
                set { this._disabledCheckBox = value; }
            }

            public bool WithFilesNumbers
            {
                [return: MarshalAs(UnmanagedType.U1)]
                get { return !Disabled && Checked; }
            }

            public CN_PlanePair AssociatedPlanePair
            {
                get { return _associatedPlanePair; }
            }

            public int FloorBasedSortIndex
            {
                get { return this._floorBasedSortIndex; }
            }

            /// <summary>
            /// Set by AddItem from the insertion order. It is not adjusted when items are removed.
            /// </summary>
            public int NaturalSortIndex
            {
                get { return this._naturalSortIndex; }
                set { this._naturalSortIndex = value; }
            }
        }

        /// <summary>
        /// Typed wrapper over CollectionBase; the casts in GetItem throw if a foreign object was
        /// stored through the untyped List.
        /// </summary>
        public class FileNumberManagerStructureListViewItemCollection : CollectionBase
        {
            public FileNumberManagerStructureListViewItem this[int index]
            {
                get
                {
                    return this.GetItem(index);
                }
                set
                {
                    this.SetItem(index, value);
                }
            }

            private FileNumberManagerStructureListViewItem GetItem(int index)
            {
                return (FileNumberManagerStructureListViewItem)List[index];
            }

            private void SetItem(int index, FileNumberManagerStructureListViewItem value)
            {
                List[index] = value;
            }

            /// <summary>
            /// Returns the index at which the item was added.
            /// </summary>
            public int Add(FileNumberManagerStructureListViewItem value)
            {
                return this.List.Add((object)value);
            }

            public void Insert(int index, FileNumberManagerStructureListViewItem value)
            {
                this.List.Insert(index, (object)value);
            }

            public void Remove(FileNumberManagerStructureListViewItem value)
            {
                this.List.Remove((object)value);
            }

            public int IndexOf(FileNumberManagerStructureListViewItem value)
            {
                return this.List.IndexOf((object)value);
            }

            [return: MarshalAs(UnmanagedType.U1)]
            public bool Contains(FileNumberManagerStructureListViewItem value)
            {
                return this.List.Contains((object)value);
            }
        }

        /// <summary>
        /// Selects the key (insertion order or floor-based index) and the direction passed to the
        /// comparer in SortItems.
        /// </summary>
        public enum SortType
        {
            SortTypeNaturalAsc = 0,
            SortTypeNaturalDesc = 1,
            SortTypeFloorBasedAsc = 2,
            SortTypeFloorBasedDesc = 3
        } ;
    }
}
